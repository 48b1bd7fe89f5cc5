''' <summary>
''' The data sheet's data: DataTable2 holds the header fields, DataTable1 one row per setting.
''' </summary>
Public Class DataSet1
    Inherits DataSet

    Public ReadOnly DataTable1 As New DataTable1DataTable
    Public ReadOnly DataTable2 As New DataTable2DataTable

    ''' <summary>
    ''' Both tables are added to this DataSet's Tables in this order, so DataTable1 sits at index 0
    ''' and DataTable2 at index 1, and operations over the whole DataSet include both.
    ''' </summary>
    Public Sub New()
        Tables.Add(DataTable1)
        Tables.Add(DataTable2)
    End Sub

    ''' <summary>
    ''' A table of String columns, each "" until it is set, whose rows are of type TRow.
    ''' </summary>
    Public MustInherit Class SheetTable(Of TRow As DataRow)
        Inherits DataTable

        ''' <summary>
        ''' Every column is a String whose default is "", so a new row's unset fields read "" rather
        ''' than DBNull. The order of columnNames is the column order that AddSheetRow's positional
        ''' values follow.
        ''' </summary>
        Protected Sub New(ByVal name As String, ByVal ParamArray columnNames() As String)
            MyBase.New(name)
            For Each c As String In columnNames
                Columns.Add(c, GetType(String)).DefaultValue = ""
            Next
        End Sub

        ''' <summary>
        ''' DataTable uses this type when it builds arrays of its own rows, so those arrays hold
        ''' TRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function

        ''' <summary>
        ''' Values fill columns by position. Columns past the last value keep their "" default, and
        ''' more values than columns makes Rows.Add throw. The cast holds only because each
        ''' subclass's NewRowFromBuilder returns a TRow.
        ''' </summary>
        Protected Function AddSheetRow(ByVal ParamArray values() As Object) As TRow
            Return DirectCast(Rows.Add(values), TRow)
        End Function

        ''' <summary>
        ''' The index is a position in Rows; an index outside 0 to Count - 1 throws from Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
            Get
                Return DirectCast(Rows(index), TRow)
            End Get
        End Property
    End Class

    Public Class SheetRow
        Inherits DataRow

        Protected Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' The column name must match one given to the table's constructor, or the row indexer
        ''' throws. ToString also turns a DBNull value into "".
        ''' </summary>
        Protected Property Text(ByVal column As String) As String
            Get
                Return Me(column).ToString
            End Get
            Set(ByVal value As String)
                Me(column) = value
            End Set
        End Property
    End Class

    Public Class DataTable1DataTable
        Inherits SheetTable(Of DataTable1Row)

        Public Sub New()
            ' The order here must match AddDataTable1Row's parameters, because AddSheetRow assigns
            ' by position: ParaName, ParaSet, then Tani.
            MyBase.New("DataTable1", "ParaName", "ParaSet", "Tani")
        End Sub

        ''' <summary>
        ''' DataTable calls this for every new row, including those from Rows.Add, so each row is a
        ''' DataTable1Row and the casts in SheetTable succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New DataTable1Row(builder)
        End Function

        Public Function AddDataTable1Row(ByVal ParaName As String, ByVal ParaSet As String, ByVal Tani As String) As DataTable1Row
            Return AddSheetRow(ParaName, ParaSet, Tani)
        End Function
    End Class

    Public Class DataTable1Row
        Inherits SheetRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' The string passed to Text is the column name from the constructor. Renaming a column
        ''' means changing it here and in the constructor together.
        ''' </summary>
        Public Property ParaName As String
            Get
                Return Text("ParaName")
            End Get
            Set(ByVal value As String)
                Text("ParaName") = value
            End Set
        End Property
        Public Property ParaSet As String
            Get
                Return Text("ParaSet")
            End Get
            Set(ByVal value As String)
                Text("ParaSet") = value
            End Set
        End Property
        Public Property Tani As String
            Get
                Return Text("Tani")
            End Get
            Set(ByVal value As String)
                Text("Tani") = value
            End Set
        End Property
    End Class

    Public Class DataTable2DataTable
        Inherits SheetTable(Of DataTable2Row)

        Public Sub New()
            ' These nine names fix the column order that AddDataTable2Row's arguments fill by
            ' position. A column added here without a matching parameter would stay "" in rows
            ' made through that method.
            MyBase.New("DataTable2", "Address", "Tel", "Header", "Title", "Koumoku", "SetData", "TaniT", "Day", "SoName")
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Rows made for this table are DataTable2Row, so Item and AddDataTable2Row can cast
            ' them.
            Return New DataTable2Row(builder)
        End Function

        Public Function AddDataTable2Row(ByVal Address As String, ByVal Tel As String, ByVal Header As String, ByVal Title As String, ByVal Koumoku As String, ByVal SetData As String, ByVal TaniT As String, ByVal Day As String, ByVal SoName As String) As DataTable2Row
            Return AddSheetRow(Address, Tel, Header, Title, Koumoku, SetData, TaniT, Day, SoName)
        End Function
    End Class

    Public Class DataTable2Row
        Inherits SheetRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        ''' <summary>
        ''' Each property reads and writes its own named column through Text, so an unset field
        ''' returns "".
        ''' </summary>
        Public Property Address As String
            Get
                Return Text("Address")
            End Get
            Set(ByVal value As String)
                Text("Address") = value
            End Set
        End Property
        Public Property Tel As String
            Get
                Return Text("Tel")
            End Get
            Set(ByVal value As String)
                Text("Tel") = value
            End Set
        End Property
        Public Property Header As String
            Get
                Return Text("Header")
            End Get
            Set(ByVal value As String)
                Text("Header") = value
            End Set
        End Property
        Public Property Title As String
            Get
                Return Text("Title")
            End Get
            Set(ByVal value As String)
                Text("Title") = value
            End Set
        End Property
        Public Property Koumoku As String
            Get
                Return Text("Koumoku")
            End Get
            Set(ByVal value As String)
                Text("Koumoku") = value
            End Set
        End Property
        Public Property SetData As String
            Get
                Return Text("SetData")
            End Get
            Set(ByVal value As String)
                Text("SetData") = value
            End Set
        End Property
        Public Property TaniT As String
            Get
                Return Text("TaniT")
            End Get
            Set(ByVal value As String)
                Text("TaniT") = value
            End Set
        End Property
        Public Property Day As String
            Get
                Return Text("Day")
            End Get
            Set(ByVal value As String)
                Text("Day") = value
            End Set
        End Property
        Public Property SoName As String
            Get
                Return Text("SoName")
            End Get
            Set(ByVal value As String)
                Text("SoName") = value
            End Set
        End Property
    End Class
End Class
