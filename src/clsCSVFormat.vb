Imports System.IO

''' <summary>
''' Writes the first table of a DataSet to a comma-separated file: the column names on the first
''' line, then one line per row. A value holding a comma, a quote or a line break is quoted, its
''' quotes doubled.
''' </summary>
Friend Class clsCSVFormat

    Private m_dsData As DataSet
    Private m_strFileName As String

    Friend Sub New(ByVal dsData As DataSet, ByVal strFileName As String)
        m_dsData = dsData
        m_strFileName = strFileName
    End Sub

    Friend Sub writeData()
        Dim dtTable As DataTable = m_dsData.Tables(0)
        Dim strFields(dtTable.Columns.Count - 1) As String
        Using swFile As New StreamWriter(m_strFileName, False)
            For i As Integer = 0 To dtTable.Columns.Count - 1
                strFields(i) = Field(dtTable.Columns(i).ColumnName)
            Next
            swFile.WriteLine(String.Join(",", strFields))
            For Each drRow As DataRow In dtTable.Rows
                For i As Integer = 0 To dtTable.Columns.Count - 1
                    strFields(i) = Field(drRow(i).ToString)
                Next
                swFile.WriteLine(String.Join(",", strFields))
            Next
        End Using
    End Sub

    Private Function Field(ByVal strValue As String) As String
        If strValue.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strValue
        Return """" & strValue.Replace("""", """""") & """"
    End Function

End Class
