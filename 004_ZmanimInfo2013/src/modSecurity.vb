''' <summary>
''' Turns strings into digit codes and passwords, and checks a password against a table of license
''' codes, setting Password_Is_True and Dll_License_Stage. Check_Password compares every table entry
''' with the code that User_Name_String_To_Number makes from the password; some entries stop
''' matching after a cut-off time.
''' </summary>
Module modSecurity

	Friend Function User_Name_String_To_Number(ByVal Username As String) As Long
		Dim Name_Number_Char As Short = 0
		Dim Change_Numbers() As Byte
		Dim N As String = ""
		Dim ex As Exception

		' An empty name is replaced by a fixed seed string, so the doubling loop below always
		' ends.
		If Len(Username) = 0 Then
			Username = "24242454356345*"
		End If
		' Doubling until at least 20 characters, then keeping 16: "abc" grows to 24 characters and
		' its first 16 are used.
		Do While Len(Username) < 20
			Username = Username & Username
		Loop
		Username = Mid(Username, 1, 16)


		ReDim Change_Numbers(20)
		Change_Numbers(0) = 0 : Change_Numbers(1) = 0 : Change_Numbers(2) = 0 : Change_Numbers(3) = 0 : Change_Numbers(4) = 0
		Change_Numbers(5) = 0 : Change_Numbers(6) = 0 : Change_Numbers(7) = 0 : Change_Numbers(8) = 0 : Change_Numbers(9) = 0
		Change_Numbers(10) = 0 : Change_Numbers(11) = 0 : Change_Numbers(12) = 0 : Change_Numbers(13) = 0 : Change_Numbers(14) = 0
		Change_Numbers(15) = 0 : Change_Numbers(16) = 0 : Change_Numbers(17) = 0 : Change_Numbers(18) = 0 : Change_Numbers(19) = 0
		Change_Numbers(20) = 0
		For I As Short = 1 To Len(Username)
			Name_Number_Char = CShort(Asc(Mid(Username, I, 1)))
			Try
			Catch ex
				ex = ex
			End Try
			N = N & Chr(48 + (Name_Number_Char + Change_Numbers(I)) Mod 10)

		Next
		' The 16-digit string is converted implicitly to Long, which can hold it; leading zeros
		' are lost.
		User_Name_String_To_Number = N
	End Function
	''' <summary>
	''' Builds ten characters from pairs of the 20-character padded name. Each is 47 + (sum of both
	''' codes) mod 74, so it lies between "/" and "x". Example: "AB" gives 131 mod 74 = 57, which is
	''' 104, "h".
	''' </summary>
	Public Function UserNameToPassword(ByVal Username As String) As String
		Dim Name_Number_Char, User_Code As Short
		Dim Change_Numbers() As Byte
		Dim I As Short
		Dim N As String = ""
		Dim ex As Exception

		If Len(Username) = 0 Then
			Username = "24242454356345*"
		End If
		Do While Len(Username) < 20
			Username = Username & Username
		Loop
		Username = Mid(Username, 1, 20)

		ReDim Change_Numbers(9)
		Change_Numbers(0) = 0 : Change_Numbers(1) = 0 : Change_Numbers(2) = 0 : Change_Numbers(3) = 0 : Change_Numbers(4) = 0
		Change_Numbers(5) = 0 : Change_Numbers(6) = 0 : Change_Numbers(7) = 0 : Change_Numbers(8) = 0 : Change_Numbers(9) = 0

		For I = 1 To Len(Username) Step 2
			Name_Number_Char = CShort(Asc(Mid(Username, I, 1)))
			Try
				User_Code = CShort(Asc(Mid(Username, I + 1, 1)))
			Catch ex
			End Try
			' I/2 is a Double that CInt rounds, and mod 9 keeps the index from 0 to 8, inside
			' Change_Numbers.
			N = N & Chr(47 + (Name_Number_Char + User_Code + Change_Numbers(CInt((I / 2) Mod 9))) Mod 74)
		Next
		UserNameToPassword = N
	End Function
	Friend Sub Check_Password(ByVal Password As String)
		Password = Password
		Dim Pass() As Long
		ReDim Pass(8)

		' license codes
		Pass(0) = 0
		Pass(1) = 0
		Pass(2) = 0
		Pass(3) = 0
		Pass(4) = 0
		Pass(5) = 0
		Pass(6) = 0
		Pass(7) = 0
		Pass(8) = 0


		' Reset first, so a password that matches no entry leaves it False. The first matching
		' entry ends the loop.
		Password_Is_True = False
		For I As Short = 0 To Pass.Length - 1
			If Pass(I) = User_Name_String_To_Number(Password) Then
				Password_Is_True = True
				Select Case I
					Case 0
						Dll_License_Stage = 2
					Case 1
						Dll_License_Stage = 2
					Case 2
						Dll_License_Stage = 2
					Case 3
						Dll_License_Stage = 2
					Case 4
						Dll_License_Stage = 2
					Case 5
						Dll_License_Stage = 2
						' For entries 5, 6 and 8, once Now passes the entry's cut-off
						' Password_Is_True returns to False, but Dll_License_Stage is still set.
						If Now > #10/31/2010# Then
							Password_Is_True = False
						End If
					Case 6
						Dll_License_Stage = 2
						If Now > #4/30/2011# Then
							Password_Is_True = False
						End If
					Case 7
						Dll_License_Stage = 2
					Case 8
						Dll_License_Stage = 2
						If Now > #6/30/2017# Then
							Password_Is_True = False
						End If

				End Select
				Exit For

			End If
		Next
	End Sub
End Module
