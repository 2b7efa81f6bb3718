' Stand-in for the Access database engine (the ACE and Jet OLE DB providers), which Mono does not
' have: the System.Data.OleDb classes with only the members that Activation_Form calls. The
' database is the file that "Data Source" names; it holds a DataSet written as XML with its schema.
' Compiled into LorlaVex only when the build is not on Windows, where the real providers are used.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String

        Public Sub Open()
            Dim path As String = DataFile()
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & path & "'.")
        End Sub

        Public Sub Close()
        End Sub

        ''' <summary>The Data Source path, with |DataDirectory| resolved as .NET does.</summary>
        Friend Function DataFile() As String
            For Each part As String In ConnectionString.Split(";"c)
                Dim pair As String() = part.Split("="c)
                If pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Dim source As String = pair(1).Trim()
                    If source.StartsWith("|DataDirectory|", StringComparison.OrdinalIgnoreCase) Then
                        Dim dir As String = TryCast(AppDomain.CurrentDomain.GetData("DataDirectory"), String)
                        If String.IsNullOrEmpty(dir) Then dir = AppDomain.CurrentDomain.BaseDirectory
                        source = IO.Path.Combine(dir, source.Substring("|DataDirectory|".Length).TrimStart("\"c, "/"c))
                    End If
                    Return source.Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            Throw New ArgumentException("No Data Source in the connection string.")
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly table As String
        Private ReadOnly order As String
        Private ReadOnly connection As OleDbConnection
        Friend HasCommandBuilder As Boolean

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Dim query = Text.RegularExpressions.Regex.Match(selectCommandText, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+ORDER\s+BY\s+(\w+(?:\s+(?:ASC|DESC))?))?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
            If Not query.Success Then Throw New NotSupportedException("Query not supported: " & selectCommandText)
            table = query.Groups(1).Value
            order = query.Groups(2).Value
            connection = selectConnection
        End Sub

        Private Function Load() As DataSet
            Dim file As New DataSet
            file.ReadXml(connection.DataFile(), XmlReadMode.ReadSchema)
            If Not file.Tables.Contains(table) Then Throw New InvalidOperationException("The table '" & table & "' does not exist.")
            Return file
        End Function

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim source As DataTable = Load().Tables(table)
            Dim result As DataTable = source.Clone()
            result.TableName = srcTable
            For Each row As DataRow In source.Select("", order)
                result.ImportRow(row)
            Next
            result.AcceptChanges()
            dataSet.Tables.Add(result)
            Return result.Rows.Count
        End Function

        ''' <summary>Writes the changed rows back to the file, matched by primary key.</summary>
        Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            If Not HasCommandBuilder Then Throw New InvalidOperationException("Update requires a valid UpdateCommand.")
            Dim file As DataSet = Load()
            Dim target As DataTable = file.Tables(table)
            Dim changed As DataRow() = dataSet.Tables(srcTable).Select("", "", DataViewRowState.ModifiedCurrent)
            For Each row As DataRow In changed
                Dim stored As DataRow = target.Rows.Find(target.PrimaryKey.Select(Function(key) row(key.ColumnName)).ToArray())
                For Each column As DataColumn In target.Columns
                    stored(column.ColumnName) = row(column.ColumnName)
                Next
            Next
            file.WriteXml(connection.DataFile(), XmlWriteMode.WriteSchema)
            dataSet.Tables(srcTable).AcceptChanges()
            Return changed.Length
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Public Sub New(ByVal adapter As OleDbDataAdapter)
            adapter.HasCommandBuilder = True
        End Sub
    End Class
End Namespace
