''' <summary>
''' Typed DataSet that clsPSPLIB.FileToDataSet fills: table raw, one row per job, keyed by key.
''' Written by hand with only the members the program uses.
''' </summary>
Public Class ActivityTask
    Inherits DataSet

    Public ReadOnly Property raw As rawDataTable

    Public Sub New()
        ' Adding the table to Tables lets clsDataStruc.DataToObject find it by the name "raw".
        raw = New rawDataTable()
        Tables.Add(raw)
    End Sub

    Public Class rawDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("raw")
            ' The key is a Long; FillDemoData passes CLng values to match it.
            Columns.Add(COL_KEY, GetType(Long))
            ' Duration, predecessor lists such as "2,3" and demands such as "R1@2;R2@1" are stored
            ' as text. DataToObject parses them later.
            For Each name In {COL_TASK, COL_DUR, COL_PRE, COL_POST, "renewableRes"}
                Columns.Add(name, GetType(String))
            Next
            ' The primary key makes Rows.Add throw on a duplicate key, and it is what Rows.Find in
            ' FindBykey searches.
            PrimaryKey = {Columns(COL_KEY)}
        End Sub

        Public Function NewrawRow() As rawRow
            ' NewRow builds the row through NewRowFromBuilder, so this cast always succeeds.
            Return CType(NewRow(), rawRow)
        End Function

        Public Sub AddrawRow(row As rawRow)
            Rows.Add(row)
        End Sub

        Public Function FindBykey(key As Long) As rawRow
            ' Rows.Find returns Nothing for an absent key, so callers get Nothing rather than an
            ' exception.
            Return CType(Rows.Find(key), rawRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New rawRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(rawRow)
        End Function
    End Class

    Public Class rawRow
        Inherits DataRow

        Friend Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property key As Long
            Get
                ' CLng and CStr throw on a DBNull cell, so each getter needs its column set first.
                Return CLng(Me(COL_KEY))
            End Get
            Set(value As Long)
                Me(COL_KEY) = value
            End Set
        End Property

        Public Property task As String
            Get
                Return CStr(Me(COL_TASK))
            End Get
            Set(value As String)
                Me(COL_TASK) = value
            End Set
        End Property

        Public Property dur As String
            Get
                Return CStr(Me(COL_DUR))
            End Get
            Set(value As String)
                Me(COL_DUR) = value
            End Set
        End Property

        Public Property pre As String
            Get
                Return CStr(Me(COL_PRE))
            End Get
            Set(value As String)
                Me(COL_PRE) = value
            End Set
        End Property

        Public Property post As String
            Get
                Return CStr(Me(COL_POST))
            End Get
            Set(value As String)
                Me(COL_POST) = value
            End Set
        End Property

        Public Property renewableRes As String
            Get
                Return CStr(Me("renewableRes"))
            End Get
            Set(value As String)
                Me("renewableRes") = value
            End Set
        End Property
    End Class
End Class
