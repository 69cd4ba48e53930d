Imports Microsoft.Win32

''' <summary>Opens, reads and writes registry keys; each returns Nothing or False where it can't.</summary>
Module ModRegistry
    ''' <summary>The registry root numbered n: 1 ClassesRoot, 2 CurrentUser, 3 LocalMachine.</summary>
    Public Function GetKey(ByVal n As Integer) As RegistryKey
        Select Case n
            Case 1 : Return Registry.ClassesRoot
            Case 2 : Return Registry.CurrentUser
            Case 3 : Return Registry.LocalMachine
        End Select
        Return Nothing
    End Function

    ''' <summary>The subkey at path under key, opened to read, or Nothing.</summary>
    Public Function OpenSKey(ByVal key As RegistryKey, ByVal path As String) As RegistryKey
        Try
            Return key.OpenSubKey(path)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>The value called name under key, or Nothing.</summary>
    Public Function GetRegistry(ByVal key As RegistryKey, ByVal name As String) As Object
        Try
            Return key.GetValue(name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>The subkey called name under key, created or opened to write, or Nothing.</summary>
    Public Function CreateSKey(ByVal key As RegistryKey, ByVal name As String) As RegistryKey
        Try
            Return key.CreateSubKey(name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>Writes value as name under key; True when written.</summary>
    Public Function SetRegistry(ByVal key As RegistryKey, ByVal name As String, ByVal value As Object) As Boolean
        Try
            key.SetValue(name, value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
