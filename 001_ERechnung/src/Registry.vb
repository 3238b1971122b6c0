' Reads and writes values under HKEY_CURRENT_USER, plus one integer read from HKEY_LOCAL_MACHINE.
' Some methods take the subkey path as an argument, while GetRegistryKeys, DeleteRegistryValue and
' CreateRegistryKey use the SubKey property, so it must be set before them. The read and delete
' methods swallow every exception and fall back to an empty string, Nothing, 0 or True, while
' CreateRegistryKey rethrows. Calls use the full Microsoft.Win32.Registry name because this
' class's own name hides it.
Imports Microsoft.Win32

Public Class Registry

    ''' <summary>
    ''' A path under HKEY_CURRENT_USER; its backing field _SubKey is read directly by the methods
    ''' that take no path argument.
    ''' </summary>
    Property SubKey As String

    Public Function GetRegistryValue(ByVal SubKeyName As String, ByVal key As String) As String

        Dim SubKey As RegistryKey
        Dim retVal As Object
        ' A missing subkey, a missing value or any exception all give String.Empty, so callers
        ' cannot tell these cases apart.
        Dim Result As String = String.Empty

        Try

            SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKeyName)

            If SubKey IsNot Nothing Then

                retVal = SubKey.GetValue(key)

                If retVal IsNot Nothing Then

                    Result = retVal.ToString

                Else

                    Result = String.Empty

                End If

            Else

                Result = String.Empty

            End If

            If SubKey IsNot Nothing Then

                SubKey.Close()

            End If

        Catch ex As Exception

        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Returns the value names of SubKeyName, or Nothing if the subkey is missing or opening it
    ''' fails.
    ''' </summary>
    Public Function GetRegistryValues(ByVal SubKeyName As String) As String()
        Dim SubKey As RegistryKey
        Dim Result As String() = Nothing

        Try

            SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SubKeyName)

            If SubKey IsNot Nothing Then

                Result = SubKey.GetValueNames

            End If

            If SubKey IsNot Nothing Then

                SubKey.Close()

            End If

        Catch ex As Exception

        End Try

        Return Result

    End Function

    Public Function GetRegistryKeys() As String()
        Dim SubKey As RegistryKey
        Dim Result As String() = Nothing

        Try

            SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_SubKey)

            If SubKey IsNot Nothing Then

                Result = SubKey.GetSubKeyNames

            End If

            If SubKey IsNot Nothing Then

                SubKey.Close()

            End If

        Catch ex As Exception

        End Try

        Return Result

    End Function

    Public Function DeleteRegistryValue(ByVal key As String) As Boolean

        Try

            Dim SubKey As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_SubKey, True)

            If SubKey IsNot Nothing Then

                ' False lets a missing value pass silently. The method returns True whatever
                ' happens, including when the subkey does not exist.
                SubKey.DeleteValue(key, False)
                SubKey.Close()

            End If

        Catch ex As Exception

        End Try

        Return True

    End Function

    Public Function CreateRegistryKey(ByVal keyName As String, ByVal keyValue As String) As Boolean
        Dim SubKey As RegistryKey = Nothing
        Dim Result As Boolean = False

        Try

            SubKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_SubKey, True)

            ' When _SubKey does not exist, the new key is built under Software from GetDeveloper
            ' and then GetApplicationName, not from _SubKey itself.
            If SubKey Is Nothing Then
                Dim subKeySoftware As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software", True)
                Dim subKeyDeveloper As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software/" & GetDeveloper, True)

                If subKeyDeveloper Is Nothing Then
                    subKeyDeveloper = subKeySoftware.CreateSubKey(GetDeveloper)
                End If
                SubKey = subKeyDeveloper.CreateSubKey(GetApplicationName)
                subKeyDeveloper.Close()
                subKeySoftware.Close()
            End If

            SubKey.SetValue(keyName, keyValue)
            Result = True

        Catch ex As System.Security.SecurityException

            Throw

        Catch ex As ArgumentException

            Throw
        Catch ex As ObjectDisposedException

            ' Replaced by a new exception whose message is the key's name from SubKey.ToString.
            Throw New ObjectDisposedException(SubKey.ToString)
        Catch ex As UnauthorizedAccessException

            Throw
        Catch ex As Exception

            Throw
        Finally
            SubKey?.Close()
        End Try

        Return Result

    End Function
    Public Function GetRegistryValueDwordLocalMachine(ByVal SubKeyName As String, ByVal key As String) As Integer
        Dim SubKey As RegistryKey = Nothing
        Dim retVal As Object
        Dim Result As Integer

        Try

            SubKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKeyName)

            If SubKey IsNot Nothing Then

                retVal = SubKey.GetValue(key)

                If retVal IsNot Nothing Then
                    ' TryParse works on the value's string form: a DWORD 1 gives "1" and so 1,
                    ' while a missing or non-numeric value leaves Result at 0.
                    Integer.TryParse(retVal.ToString, Result)
                End If

            End If

        Catch ex As Exception

        Finally

            If SubKey IsNot Nothing Then

                SubKey.Close()

            End If

        End Try

        Return Result

    End Function

End Class
