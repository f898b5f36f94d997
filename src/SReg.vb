' Shared helpers that open keys under HKEY_CURRENT_USER by a backslash path, one part at a time.
' The one-argument OpenSubKey opens keys read-only and stops at the first missing part. The
' writable form and the key-plus-name form create whatever is missing. RegisterSoftwareName makes
' sure a key of the given name exists under software and returns its path.
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Public Class SReg
    Private regRoot As RegistryKey = Registry.CurrentUser.OpenSubKey("software", False)

    Sub New()

    End Sub

#Region "public functions"


    ' Brief:read the subkey of the software from register
    ' KeyPath is like:"Software\\dk","Software\\sd\\ert\\43"
    Public Shared Function OpenSubKey(ByVal keyPath As String) As RegistryKey
        Dim currentKey As RegistryKey = Registry.CurrentUser
        Dim nextKey As RegistryKey
        Dim i As Integer
        Dim pathRegex As New Regex("[^\\]+")
        ' Doubled backslashes, as in Software\\dk, only separate parts, because empty parts are
        ' not matched. An empty path returns CurrentUser itself.
        Dim matches As MatchCollection = pathRegex.Matches(keyPath)
        For i = 0 To matches.Count - 1
            ' A missing part gives Nothing, which is returned. Each key passed through is closed.
            nextKey = currentKey.OpenSubKey(matches(i).Value, False)
            ' CurrentUser, the starting key, is not closed here, and the caller owns the returned
            ' key.
            If i > 0 Then currentKey.Close()
            currentKey = nextKey
            If currentKey Is Nothing Then Exit For
        Next

        Return currentKey

    End Function
    Public Shared Function OpenSubKey(ByVal keyPath As String, ByVal writable As Boolean) As RegistryKey
        Dim currentKey As RegistryKey = Registry.CurrentUser
        Dim currentParentKey As RegistryKey = Registry.CurrentUser
        Dim i As Integer
        Dim pathRegex As New Regex("[^\\]+")
        Dim matches As MatchCollection = pathRegex.Matches(keyPath)
        For i = 0 To matches.Count - 1
            ' A part with more after it is opened writable, so a missing child can be made in it.
            currentKey = currentParentKey.OpenSubKey(matches(i).Value, writable Or i < matches.Count - 1)
            If currentKey Is Nothing Then
                ' CreateSubKey opens the new key writable, so the next part can be created under
                ' it.
                currentKey = currentParentKey.CreateSubKey(matches(i).Value)
            End If
            If i > 0 Then currentParentKey.Close()
            currentParentKey = currentKey


        Next

        Return currentKey

    End Function
    Public Shared Function OpenSubKey(ByVal parentKey As RegistryKey, ByVal subKeyName As String)
        ' The key is opened writable whether it was found or made. The caller closes the result,
        ' and parentKey stays open.
        Dim subKey As RegistryKey = parentKey.OpenSubKey(subKeyName, True)

        If subKey Is Nothing Then
            Return parentKey.CreateSubKey(subKeyName)
        Else
            Return subKey
        End If
    End Function

    ' Brief:Register the software subKey in registry
    Public Shared Function RegisterSoftwareName(ByVal softwareName As String) As String
        Dim HKEY_Software As RegistryKey = Registry.CurrentUser.OpenSubKey("software", True)
        Dim subKeysName As String() = HKEY_Software.GetSubKeyNames()
        Dim i As Integer

        For i = 0 To HKEY_Software.SubKeyCount - 1
            If (subKeysName(i) = softwareName) Then
                HKEY_Software.Close()
                ' The same path is returned whether the key already existed or was just made.
                Return "\software\" + softwareName
            End If
        Next

        HKEY_Software.CreateSubKey(softwareName).Close()
        HKEY_Software.Close()
        Return "\software\" + softwareName
    End Function

#End Region

End Class
