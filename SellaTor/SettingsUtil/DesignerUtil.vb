Imports System.Reflection
Namespace SettingsUtil
	''' <summary>
	''' This is a class to encapsulate all designer time utility functions.
	''' </summary>
	Public Class DesignerUtil
		Public Shared Function IsDesignTime() As Boolean
			Dim asm As [Assembly]
			asm = GetType(Integer).Assembly
			If Not (asm Is Nothing) Then
				' Only the upper-cased ending of the core library's full name is compared; if
				' neither suffix matches, IsDesignTime and IsRunTime both return False.
				If asm.FullName.ToUpper().EndsWith("B77A5C561934E089") Then
					Return True
				End If
			End If

			Return False
		End Function 'IsDesignTime

		Public Shared Function IsRunTime() As Boolean
			Dim asm As [Assembly]
			asm = GetType(Integer).Assembly
			If Not (asm Is Nothing) Then
				If asm.FullName.ToUpper().EndsWith("969DB8053D3322AC") Then
					Return True
				End If
			End If

			Return False
		End Function 'IsRunTime

	End Class 'DesignerUtil

End Namespace 'SettingsUtil
