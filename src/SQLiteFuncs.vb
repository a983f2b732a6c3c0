''' <summary>
''' The SQLite database of the email settings and its reader helper.
''' </summary>
Public Module SQLiteFuncs

    Public ConnectionStringSQLite As String = "Data Source=C:\POS\NQue.db;Version=3;"

    <Extension()>
    Public Function ReadNullAsEmptyString(rd As SQLiteDataReader, intIndex As Integer) As String
        If rd.IsDBNull(intIndex) Then Return String.Empty
        Return rd.GetValue(intIndex).ToString()
    End Function

End Module
