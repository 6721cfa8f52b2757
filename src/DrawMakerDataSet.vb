''' <summary>
''' 印刷機與印工價格的資料集。資料列放在程式旁的 DrawMaker.xml,由資料表配接器讀入。
''' </summary>
Partial Public Class DrawMakerDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Both tables exist from construction on, so ReadXml has columns to read into.
    ''' </summary>
    Public ReadOnly 印刷機 As New 印刷機DataTable
    Public ReadOnly 印工 As New 印工DataTable

    Public Sub New()
        DataSetName = "DrawMakerDataSet"
        Tables.Add(印刷機)
        Tables.Add(印工)
    End Sub

    ''' <summary>程式旁的資料檔。</summary>
    Friend Shared ReadOnly Property DataFile() As String
        Get
            ' BaseDirectory is the program's folder, so the file is found there whatever the
            ' current directory is.
            Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DrawMaker.xml")
        End Get
    End Property

    ''' <summary>從資料檔讀出一份新的資料集。</summary>
    Friend Shared Function Load() As DrawMakerDataSet
        Dim ds As New DrawMakerDataSet
        ' IgnoreSchema reads the data into the columns built below and drops any inline schema;
        ' elements that match no table or column here are not read.
        ds.ReadXml(DataFile, XmlReadMode.IgnoreSchema)
        Return ds
    End Function

    Public Class 印刷機DataTable
        Inherits System.Data.DataTable

        Public Sub New()
            TableName = "印刷機"
            Columns.Add("機器名稱", GetType(String))
            Columns.Add("單位", GetType(String))
            For Each size As String In {"最小長", "最小寬", "最大長", "最大寬", "咬口尺寸"}
                Columns.Add(size, GetType(Single))
            Next
        End Sub
    End Class

    Public Class 印工DataTable
        Inherits System.Data.DataTable

        Public Sub New()
            TableName = "印工"
            Columns.Add("最小數量", GetType(Integer))
            Columns.Add("最大數量", GetType(Integer))
            Columns.Add("印工價格", GetType(Decimal))
        End Sub
    End Class

End Class

Namespace DrawMakerDataSetTableAdapters

    ''' <summary>把資料檔的印刷機列填進資料表。</summary>
    Public Class 印刷機TableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DrawMakerDataSet.印刷機DataTable) As Integer
            ' Each call reads the file again into a fresh dataset, so edits to the file show up on
            ' the next Fill.
            Return FillFrom(DrawMakerDataSet.Load().印刷機, dataTable, ClearBeforeFill)
        End Function

        Friend Shared Function FillFrom(ByVal source As DataTable, ByVal target As DataTable, ByVal clear As Boolean) As Integer
            ' With ClearBeforeFill False, rows are appended, so filling twice doubles them.
            If clear Then target.Clear()
            For Each row As DataRow In source.Rows
                target.ImportRow(row)
            Next
            ' Counts the rows read, not the target's rows: with 3 rows kept and 4 imported, it
            ' returns 4.
            Return source.Rows.Count
        End Function
    End Class

    ''' <summary>印工價格表,依印刷張數查價格。</summary>
    Public Class 印工TableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill As Boolean = True

        Public Function Fill(ByVal dataTable As DrawMakerDataSet.印工DataTable) As Integer
            Return 印刷機TableAdapter.FillFrom(DrawMakerDataSet.Load().印工, dataTable, ClearBeforeFill)
        End Function

        ''' <summary>分析 每試一種排版都查一次,所以資料檔只讀一次。</summary>
        Private Shared 價格表 As DrawMakerDataSet.印工DataTable

        ''' <summary>
        ''' 最小數量 ≤ fromCount 且 最大數量 ≥ toCount 的印工價格;沒有時傳回 Nothing。
        ''' </summary>
        Public Function GetPrintNumberDoll(ByVal fromCount As Double, ByVal toCount As Double) As Nullable(Of Decimal)
            ' The table is shared by all instances and loaded on first use, so later changes to
            ' the file are not seen here.
            If 價格表 Is Nothing Then 價格表 = DrawMakerDataSet.Load().印工
            For Each row As DataRow In 價格表.Rows
                ' The first row in file order whose range covers both counts wins; with rows 0–999
                ' and 1000–4999, a count of 1500 matches the second.
                If row("最小數量") <= fromCount AndAlso row("最大數量") >= toCount Then Return row("印工價格")
            Next
            Return Nothing
        End Function
    End Class

End Namespace
