Imports Microsoft.Win32

''' <summary>
''' Registry access for the licence markers. Root keys are numbered as regedit lists them.
''' </summary>
Module ModRegistry
    ''' <summary>
    ''' Maps 1 to 5 onto the five root keys in regedit's order, so 2 gives CurrentUser and 3 gives
    ''' LocalMachine; any other number falls through and returns Nothing.
    ''' </summary>
    Public Function GetKey(ByVal n As Integer) As RegistryKey
        Select Case n
            Case 1
                Return Registry.ClassesRoot
            Case 2
                Return Registry.CurrentUser
            Case 3
                Return Registry.LocalMachine
            Case 4
                Return Registry.Users
            Case 5
                Return Registry.CurrentConfig
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The one-argument OpenSubKey opens the key read-only and gives Nothing for a path that does
    ''' not exist; any exception also becomes Nothing.
    ''' </summary>
    Public Function OpenSKey(ByVal objKey As RegistryKey, ByVal Path As String) As RegistryKey
        Try
            Return objKey.OpenSubKey(Path)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' GetValue gives Nothing when the value name is absent.
    ''' </summary>
    Public Function GetRegistry(ByVal objKey As RegistryKey, ByVal Name As String) As Object
        Return objKey.GetValue(Name)
    End Function

    ''' <summary>
    ''' CreateSubKey opens the key writable if it already exists and creates it otherwise; a failure
    ''' becomes Nothing.
    ''' </summary>
    Public Function CreateSKey(ByVal objKey As RegistryKey, ByVal Name As String) As RegistryKey
        Try
            Return objKey.CreateSubKey(Name)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Failure comes back as False rather than an exception, for example when objKey was opened
    ''' read-only by OpenSKey.
    ''' </summary>
    Public Function SetRegistry(ByVal objKey As RegistryKey, ByVal Name As String, ByVal Value As Object) As Boolean
        Try
            objKey.SetValue(Name, Value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
