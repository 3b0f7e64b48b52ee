' Fills a ListView with the stored versions of one backed-up file fetched from the remote service,
' reads the hidden per-version fields back from a row, and supplies a comparer for sorting rows by
' column. PopulateServerList resets the control through SetupColumns, then writes each version as
' one row whose cell positions ReadItemFields depends on, so the two must change together.
Imports LibraryIx
Imports StringHelpers

Namespace BackupRestore2
Partial Friend Module BackupHelpers

    ''' <summary>
    ''' Clear removes columns as well as items, so calling this before each fill avoids duplicated
    ''' headers. Only three visible columns are created.
    ''' </summary>
    Private Sub SetupColumns(lv As ListView)
        lv.Clear()
        lv.MultiSelect = False
        lv.BorderStyle = BorderStyle.Fixed3D
        lv.FullRowSelect = True
        lv.View = View.Details
        lv.Columns.Add(StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgA="), 100, HorizontalAlignment.Right)
        lv.Columns.Add(StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAGkA6QAgAGwAZQA="), 150, HorizontalAlignment.Right)
        lv.Columns.Add(StringDecoder.DecodeBase64Unicode("VABhAGkAbABsAGUA"), 100, HorizontalAlignment.Right)
    End Sub

    ''' <summary>
    ''' Remplir l'affichage des versions d'un fichier
    ''' </summary>
    ''' <param name="computerName">Ordinateur sauvegardé</param>
    ''' <param name="fileId">Identifiant du fichier sur le serveur</param>
    ''' <param name="lv">Référence le listView à remplir</param>
    Public Function PopulateServerList(computerName As String, fileId As Long, lv As ListView) As Boolean

        Try
            SetupColumns(lv)

            'récupérer la liste depuis le service distant
            Dim versions() As LibraryIx.webservice.ServerListVersions.Version = WebServices.ServerListVersions(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), computerName, fileId)

            lv.Items.Clear()
            ' Each row holds eight cells: version number (0), modified date (1), formatted size
            ' (2), encryption (3), compression (4), version id (5), hash (6) and block count (7).
            ' Cells 4 to 7 have no header but stay readable by index.
            For Each version As LibraryIx.webservice.ServerListVersions.Version In versions
                Dim lvi As ListViewItem = lv.Items.Add(version.versionNumber)
                If IsDate(version.dateTimeModified) Then
                    ' The date is stored as text, so ListViewItemComparer re-parses it with IsDate
                    ' to sort chronologically.
                    lvi.SubItems.Add(CDate(version.dateTimeModified))
                Else
                    lvi.SubItems.Add("")
                End If
                lvi.SubItems.Add(Utilities.FormatFileSize(version.fileLen))
                lvi.SubItems.Add(version.encryption)
                lvi.SubItems.Add(version.compression)
                lvi.SubItems.Add(version.versionId)
                lvi.SubItems.Add(version.fileHashCode)
                lvi.SubItems.Add(version.numberOfBlocks)
            Next

            lv.Sort()

        Catch ex As Exception
            ' Any failure, including a Nothing result from the service making For Each throw, sets
            ' a status message and returns False with the columns already reset.
            SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4A"))
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns False if a cell is missing or the id or block count does not convert. Outputs
    ''' assigned before the failure keep their new values; for example, compression is already set
    ''' when cell 5 is not numeric.
    ''' </summary>
    Private Function ReadItemFields(item As ListViewItem, ByRef versionId As Long, ByRef compression As String, ByRef fileHashCode As String, ByRef numberOfBlocks As Integer) As Boolean
        Try
            compression = item.SubItems(4).Text
            versionId = CLng(item.SubItems(5).Text)
            fileHashCode = item.SubItems(6).Text
            numberOfBlocks = CInt(item.SubItems(7).Text)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Class ListViewItemComparer
        Implements IComparer

        Private _columnIndex As Integer
        Private _sortOrder As SortOrder

        Sub New()
            _columnIndex = 0
            _sortOrder = SortOrder.Ascending
        End Sub

        Sub New(column As Integer, order As SortOrder)
            _columnIndex = column
            _sortOrder = order
        End Sub

        ''' <summary>
        ''' Cells compare as dates when both parse as dates, else as numbers when both are numeric,
        ''' else as strings. For example, "10" against "9" gives 1, whereas a string compare would
        ''' put "10" first.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1

            Dim strX As String = x.SubItems(_columnIndex).Text
            Dim strY As String = y.SubItems(_columnIndex).Text

            'Si ce sont des dates:
            If IsDate(strX) And IsDate(strY) Then
                Dim DateX As DateTime = strX
                Dim DateY As DateTime = strY

                returnVal = DateTime.Compare(DateX, DateY)

            Else
                'Si ce sont deux nombres:
                If IsNumeric(strX) And IsNumeric(strY) Then
                    Dim valX As Double = strX
                    Dim valY As Double = strY
                    If valX > valY Then
                        returnVal = 1
                    ElseIf valX < valY Then
                        returnVal = -1
                    Else
                        returnVal = 0
                    End If

                Else
                    returnVal = String.Compare(strX, strY)
                End If
            End If

            ' Only Descending flips the sign; any other SortOrder, None included, keeps ascending
            ' order.
            If _sortOrder = SortOrder.Descending Then returnVal *= -1

            Return returnVal
        End Function
    End Class

End Module
End Namespace
