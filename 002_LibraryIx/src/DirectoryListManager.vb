Option Explicit On 

Imports System.Collections.ObjectModel

''' <summary>
''' Saves and loads the folders to back up as plain text in one application setting: lines are
''' joined by LINE_SEPARATOR and each line holds name, subfolder flag, version count and encryption
''' flag separated by FIELD_SEPARATOR.
''' </summary>
Public Class DirectoryListManager

#Region "Private Constants"


    Private Const FIELD_SEPARATOR As String = ";"
    Private Const LINE_SEPARATOR As String = "#"
    ' A field (a folder name here, a passphrase in ComputerListManager) keeps its own separators
    ' as these escapes (and "%" as "%25").
    Private Const ESCAPE As String = "%"
    Private Const ESCAPED_ESCAPE As String = "%25"
    Private Const ESCAPED_FIELD_SEPARATOR As String = "%3B"
    Private Const ESCAPED_LINE_SEPARATOR As String = "%23"

#End Region 'Private Constants


#Region "Public Methods"


    Public Function GetDirectoryList() As Collection(Of DirectoryToBackup)
        Dim fields As String()
        Dim directoryLines As String()
        Dim line As String
        Dim directory As DirectoryToBackup
        Dim directoryCollection As Collection(Of DirectoryToBackup)
        Try
            directoryCollection = New Collection(Of DirectoryToBackup)
            ' If the setting comes back as Nothing, Split throws and the Catch below turns that
            ' into an empty list.
            directoryLines = SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATABpAHMAdAA=")).Split(LINE_SEPARATOR.ToCharArray)
            For Each line In directoryLines
                If line.Length > 0 Then
                    ' A saved line ends with FIELD_SEPARATOR, so it splits into five fields with
                    ' an empty last one, and only the first four are read.
                    fields = line.Split(FIELD_SEPARATOR.ToCharArray)
                    directory = New DirectoryToBackup
                    directory.directoryName = UnescapeField(fields(0))
                    ' CBool and CInt read back the "True"/"False" and number text that CStr wrote;
                    ' one unreadable value throws and discards the whole list.
                    directory.includeSubDirectories = CBool(fields(1))
                    directory.versions = CInt(fields(2))
                    directory.encryption = CBool(fields(3))
                    directoryCollection.Add(directory)
                End If
            Next
            Return directoryCollection
        Catch exceptionError As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAGwAaQByAGUAIABsAGEAIABsAGkAcwB0AGUAIABkAGUAcwAgAHIA6QBwAGUAcgB0AG8AaQByAGUAcwAgAOAAIABzAGEAdQB2AGUAZwBhAHIAZABlAHIA"))
            Return New Collection(Of DirectoryToBackup)
        End Try
    End Function


    Public Sub SaveDirectoryList(ByVal directoryCollection As Collection(Of DirectoryToBackup))
        Dim directory As DirectoryToBackup
        Dim directoryLine As String
        Dim directoryList As String
        directoryList = ""
        For Each directory In directoryCollection
            ' An example line is "C:\Data;True;3;False;", with the folder name escaped first.
            directoryLine = EscapeField(directory.directoryName) & FIELD_SEPARATOR & _
            CStr(directory.includeSubDirectories) & FIELD_SEPARATOR & _
            CStr(directory.versions) & FIELD_SEPARATOR & _
            CStr(directory.encryption) & FIELD_SEPARATOR
            directoryList = directoryList & directoryLine & LINE_SEPARATOR
        Next
        If directoryList.Length > 0 Then
            ' Removes the last LINE_SEPARATOR so the setting does not end with an empty line.
            directoryList = directoryList.Substring(0, directoryList.Length - 1)
        End If
        ' The setting store's return value is not checked, so a failed save goes unreported.
        SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATABpAHMAdAA="), directoryList)
        Return
    End Sub

    Public Function CountDirectories() As Integer
        Dim directories As Collection(Of DirectoryToBackup)
        ' Counting parses the whole stored list on each call, so an unreadable setting counts as
        ' zero.
        directories = Me.GetDirectoryList()
        Return directories.Count
    End Function


#End Region 'Public Methods

    Friend Shared Function EscapeField(ByVal text As String) As String
        ' "%" is replaced first so the "%" in later escapes is not escaped again: "a;b%" becomes
        ' "a%3Bb%25".
        Return text.Replace(ESCAPE, ESCAPED_ESCAPE).Replace(FIELD_SEPARATOR, ESCAPED_FIELD_SEPARATOR).Replace(LINE_SEPARATOR, ESCAPED_LINE_SEPARATOR)
    End Function

    Friend Shared Function UnescapeField(ByVal text As String) As String
        ' "%25" is restored last, so an escaped literal such as "%253B" is not taken for "%3B" and
        ' comes back as "%3B".
        Return text.Replace(ESCAPED_FIELD_SEPARATOR, FIELD_SEPARATOR).Replace(ESCAPED_LINE_SEPARATOR, LINE_SEPARATOR).Replace(ESCAPED_ESCAPE, ESCAPE)
    End Function


End Class
