''' <summary>
''' Reads, writes, creates and deletes string values under one of five registry hives, which the
''' HKEYS argument picks and which defaults to the current user. RegWrite builds on the other
''' functions: it calls RegCreate so the key exists before it opens it for writing, and it hands
''' blank values to RegDelete. Each function traps any error with On Error GoTo and returns its
''' default, Nothing for RegRead and False for the Boolean ones, so callers learn of a failure only
''' from the result.
''' </summary>
Module modRegRead
    ''' <summary>
    ''' These numbers only choose a branch in the Select Case blocks below and are never passed to
    ''' the registry API.
    ''' </summary>
    Public Enum HKEYS
        HKEY_CURRENT_USER = &H80000001
        HKEY_CLASSES_ROOT = &H80000000
        HKEY_LOCAL_MACHINE = &H80000002
        HKEY_USERS = &H80000003
        HKEY_PERFORMANCE_DATA = &H80000004
    End Enum

	''' <summary>
	''' When the key is missing, OpenSubKey gives Nothing, the GetValue call on it raises, and the
	''' result stays Nothing; a missing value also yields Nothing rather than an empty string.
	''' </summary>
	Public Function RegRead(ByVal sKey As String, ByVal sValueName As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As String

		On Error GoTo ERR_RegQuery

		' 从注册表获取一个字符串, 否则返回一个空字符

		Select Case lOptionalHKey

			Case HKEYS.HKEY_CLASSES_ROOT
				With Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sKey)
					RegRead = CType(.GetValue(sValueName), String)
					.Close()
				End With

			Case HKEYS.HKEY_LOCAL_MACHINE
				With Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey)
					RegRead = CType(.GetValue(sValueName), String)
					.Close()
				End With

			Case HKEYS.HKEY_USERS
				With Microsoft.Win32.Registry.Users.OpenSubKey(sKey)
					RegRead = CType(.GetValue(sValueName), String)
					.Close()
				End With

			Case HKEYS.HKEY_PERFORMANCE_DATA
				With Microsoft.Win32.Registry.PerformanceData.OpenSubKey(sKey)
					RegRead = CType(.GetValue(sValueName), String)
					.Close()
				End With

			' HKEY_CURRENT_USER and any value outside the enum both land here.
			Case Else
				With Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey)
					RegRead = CType(.GetValue(sValueName), String)
					.Close()
				End With
		End Select

		Exit Function

ERR_RegQuery:

	End Function

	Public Function RegWrite(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean

		On Error GoTo ERR_RegWrite

		' A value of Nothing raises here, so RegWrite returns False; an empty or all-space value
		' removes the named value instead of storing it.
		If sValue.Trim.Length > 0 Then

			' Its Boolean is not checked; if creation failed, the writable OpenSubKey below gives
			' Nothing and the error handler leaves the result False.
			Call RegCreate(sKey, lOptionalHKey)

			' 在注册表中写入一个字符串

			Select Case lOptionalHKey

				Case HKEYS.HKEY_CLASSES_ROOT
					With Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sKey, True)
						.SetValue(sValueName, sValue)
						.Close()
					End With

				Case HKEYS.HKEY_LOCAL_MACHINE
					With Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey, True)
						.SetValue(sValueName, sValue)
						.Close()
					End With

				Case HKEYS.HKEY_USERS
					With Microsoft.Win32.Registry.Users.OpenSubKey(sKey, True)
						.SetValue(sValueName, sValue)
						.Close()
					End With

				Case HKEYS.HKEY_PERFORMANCE_DATA
					With Microsoft.Win32.Registry.PerformanceData.OpenSubKey(sKey, True)
						.SetValue(sValueName, sValue)
						.Close()
					End With

				Case Else
					With Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
						.SetValue(sValueName, sValue)
						.Close()
					End With
			End Select

			RegWrite = True

		Else
			' DeleteValue raises when the value does not exist, so blanking a value that was never
			' set returns False.
			If RegDelete(sKey, sValueName, lOptionalHKey) Then
				RegWrite = True
			End If
		End If

		Exit Function

ERR_RegWrite:

	End Function

	''' <summary>
	''' CreateSubKey opens the key if it already exists and creates every missing level of a path
	''' such as "Software\A\B", so repeated calls do not fail for an existing key.
	''' </summary>
	Public Function RegCreate(ByVal sKey As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
		On Error GoTo ERR_RegCreateKey

		' 创建一个写入注册表的项in the registry

		Select Case lOptionalHKey

			Case HKEYS.HKEY_CLASSES_ROOT
				With Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(sKey)
					.Close()
				End With

			Case HKEYS.HKEY_LOCAL_MACHINE
				With Microsoft.Win32.Registry.LocalMachine.CreateSubKey(sKey)
					.Close()
				End With

			Case HKEYS.HKEY_USERS
				With Microsoft.Win32.Registry.Users.CreateSubKey(sKey)
					.Close()
				End With

			Case HKEYS.HKEY_PERFORMANCE_DATA
				With Microsoft.Win32.Registry.PerformanceData.CreateSubKey(sKey)
					.Close()
				End With

			Case Else
				With Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sKey)
					.Close()
				End With
		End Select

		RegCreate = True

		Exit Function

ERR_RegCreateKey:

	End Function

	''' <summary>
	''' Removes one named value, not the key itself; the key stays even when it is left empty.
	''' </summary>
	Public Function RegDelete(ByVal sKey As String, ByVal sValueName As String, Optional ByVal lOptionalHKey As HKEYS = HKEYS.HKEY_CURRENT_USER) As Boolean
		On Error GoTo ERR_RegDelete

		' 删除在windows下的注册表的项

		Select Case lOptionalHKey

			Case HKEYS.HKEY_CLASSES_ROOT
				With Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(sKey, True)
					.DeleteValue(sValueName)
					.Close()
				End With

			Case HKEYS.HKEY_LOCAL_MACHINE
				With Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sKey, True)
					.DeleteValue(sValueName)
					.Close()
				End With

			Case HKEYS.HKEY_USERS
				With Microsoft.Win32.Registry.Users.OpenSubKey(sKey, True)
					.DeleteValue(sValueName)
					.Close()
				End With

			Case HKEYS.HKEY_PERFORMANCE_DATA
				With Microsoft.Win32.Registry.PerformanceData.OpenSubKey(sKey, True)
					.DeleteValue(sValueName)
					.Close()
				End With

			Case Else
				With Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sKey, True)
					.DeleteValue(sValueName)
					.Close()
				End With
		End Select

		' Reached only when the key could be opened for writing and the value existed.
		RegDelete = True

		Exit Function

ERR_RegDelete:

	End Function

End Module
