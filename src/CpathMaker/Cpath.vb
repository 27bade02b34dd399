Namespace CpathMaker
''' <summary>
''' The typed data set of the data file: one table per master, the saved paths and the print
''' settings. WriteXml and ReadXml of the DataSet keep it in the XML file.
''' </summary>
Public Class Cpath
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Each field holds the single instance of its table that the constructor makes and adds to
    ''' Tables. The properties below return these same objects, so code using a property and a grid
    ''' bound to Tables by name see the same rows.
    ''' </summary>
    Private m診療科目 As 診療科目DataTable
    Private m疾病マスタ As 疾病マスタDataTable
    Private mパス分類名マスタ As パス分類名マスタDataTable
    Private mパス項目マスタ As パス項目マスタDataTable
    Private m所見形式マスタ As 所見形式マスタDataTable
    Private m項目タイプマスタ As 項目タイプマスタDataTable
    Private m疾病別クリニカルパス As 疾病別クリニカルパスDataTable
    Private m印字条件 As 印字条件DataTable

    ''' <summary>
    ''' Builds the whole schema up front. A new Cpath can then be filled by ReadXml at start-up,
    ''' with every table, column and typed row class already in place before the first row arrives.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' DataSetName and Namespace give the root element and the XML namespace that WriteXml
        ' writes and that ReadXml matches elements against. Changing either makes a Cpath.xml
        ' written earlier no longer line up with these tables.
        Me.DataSetName = "Cpath"
        Me.Namespace = "http://tempuri.org/Cpath.xsd"
        ' The name each table constructor passes to its base is the table's key in Tables and in
        ' SetDataBinding data members, so frmEntBunrui's binding to パス分類名マスタ depends on it.
        m診療科目 = New 診療科目DataTable
        Me.Tables.Add(m診療科目)
        m疾病マスタ = New 疾病マスタDataTable
        Me.Tables.Add(m疾病マスタ)
        mパス分類名マスタ = New パス分類名マスタDataTable
        Me.Tables.Add(mパス分類名マスタ)
        mパス項目マスタ = New パス項目マスタDataTable
        Me.Tables.Add(mパス項目マスタ)
        m所見形式マスタ = New 所見形式マスタDataTable
        Me.Tables.Add(m所見形式マスタ)
        m項目タイプマスタ = New 項目タイプマスタDataTable
        Me.Tables.Add(m項目タイプマスタ)
        m疾病別クリニカルパス = New 疾病別クリニカルパスDataTable
        Me.Tables.Add(m疾病別クリニカルパス)
        m印字条件 = New 印字条件DataTable
        Me.Tables.Add(m印字条件)
    End Sub

    ''' <summary>
    ''' The table properties return the fields unchanged and have no setter, so each table object
    ''' stays the same for the life of the data set.
    ''' </summary>
    Public ReadOnly Property 診療科目() As 診療科目DataTable
        Get
            Return m診療科目
        End Get
    End Property

    Public ReadOnly Property 疾病マスタ() As 疾病マスタDataTable
        Get
            Return m疾病マスタ
        End Get
    End Property

    Public ReadOnly Property パス分類名マスタ() As パス分類名マスタDataTable
        Get
            Return mパス分類名マスタ
        End Get
    End Property

    Public ReadOnly Property パス項目マスタ() As パス項目マスタDataTable
        Get
            Return mパス項目マスタ
        End Get
    End Property

    Public ReadOnly Property 所見形式マスタ() As 所見形式マスタDataTable
        Get
            Return m所見形式マスタ
        End Get
    End Property

    Public ReadOnly Property 項目タイプマスタ() As 項目タイプマスタDataTable
        Get
            Return m項目タイプマスタ
        End Get
    End Property

    Public ReadOnly Property 疾病別クリニカルパス() As 疾病別クリニカルパスDataTable
        Get
            Return m疾病別クリニカルパス
        End Get
    End Property

    Public ReadOnly Property 印字条件() As 印字条件DataTable
        Get
            Return m印字条件
        End Get
    End Property

    ''' <summary>
    ''' A table whose rows are TRow, made from the columns given by name and type.
    ''' </summary>
    Public MustInherit Class CpathTable(Of TRow As DataRow)
        Inherits DataTable

        ''' <summary>
        ''' The name given here becomes TableName, which Tables lookups, data bindings and the row
        ''' elements of the XML file all use.
        ''' </summary>
        Protected Sub New(ByVal pstrName As String)
            MyBase.New(pstrName)
        End Sub

        ''' <summary>
        ''' Appends a column of the given type. The column name is also the element name of that
        ''' value in the XML file, so stored values are found by these names.
        ''' </summary>
        Protected Sub AddColumn(ByVal pstrName As String, ByVal pType As Type, Optional ByVal pDefault As Object = Nothing)
            Dim col As DataColumn = Me.Columns.Add(pstrName, pType)
            ' A default is set only when one is passed. A boxed 0, False or "" is not Nothing, so
            ' those do become defaults, while a column added without one leaves DBNull in each new
            ' row until a value is written.
            If Not pDefault Is Nothing Then
                col.DefaultValue = pDefault
            End If
        End Sub

        ''' <summary>
        ''' Declares TRow as the row type, matching what NewRowFromBuilder builds.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function

        ''' <summary>
        ''' Every row made by NewRow is built here as TRow. The row constructors are Friend, so
        ''' NonPublic must stay in the flags, and a TRow with no constructor taking one
        ''' DataRowBuilder makes row creation throw MissingMethodException.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return CType(Activator.CreateInstance(GetType(TRow), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, New Object() {builder}, Nothing), DataRow)
        End Function
    End Class

    Public Class 診療科目DataTable
        Inherits CpathTable(Of 診療科目Row)

        ''' <summary>
        ''' Department code and name, both strings with no default. No key or unique constraint is
        ''' declared, so the table itself accepts two rows with the same code.
        ''' </summary>
        Public Sub New()
            MyBase.New("診療科目")
            AddColumn("診療科目コード", GetType(String))
            AddColumn("診療科目名称", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' Each property reads or writes the column of the same name. The getter on a column still
    ''' holding DBNull throws InvalidCastException, since CType cannot turn DBNull into String.
    ''' </summary>
    Public Class 診療科目Row
        Inherits DataRow

        ''' <summary>
        ''' Reached only through NewRowFromBuilder's reflection, because a row needs the builder
        ''' that its table supplies.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 診療科目コード() As String
            Get
                Return CType(Me("診療科目コード"), String)
            End Get
            Set(ByVal value As String)
                Me("診療科目コード") = value
            End Set
        End Property

        Public Property 診療科目名称() As String
            Get
                Return CType(Me("診療科目名称"), String)
            End Get
            Set(ByVal value As String)
                Me("診療科目名称") = value
            End Set
        End Property
    End Class

    Public Class 疾病マスタDataTable
        Inherits CpathTable(Of 疾病マスタRow)

        ''' <summary>
        ''' Disease rows per department. 診療科目コード repeats a 診療科目 code by value, with no relation
        ''' declared, so deleting a department leaves its diseases in place; 入院日数 is the one column
        ''' here with a default.
        ''' </summary>
        Public Sub New()
            MyBase.New("疾病マスタ")
            AddColumn("診療科目コード", GetType(String))
            AddColumn("疾病コード", GetType(String))
            AddColumn("疾病名称", GetType(String))
            AddColumn("入院日数", GetType(Integer), 0)
        End Sub
    End Class

    Public Class 疾病マスタRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 診療科目コード() As String
            Get
                Return CType(Me("診療科目コード"), String)
            End Get
            Set(ByVal value As String)
                Me("診療科目コード") = value
            End Set
        End Property

        Public Property 疾病コード() As String
            Get
                Return CType(Me("疾病コード"), String)
            End Get
            Set(ByVal value As String)
                Me("疾病コード") = value
            End Set
        End Property

        Public Property 疾病名称() As String
            Get
                Return CType(Me("疾病名称"), String)
            End Get
            Set(ByVal value As String)
                Me("疾病名称") = value
            End Set
        End Property

        Public Property 入院日数() As Integer
            Get
                ' Reads 0 on a fresh row thanks to the column default, while the three string
                ' getters above throw on a row whose code or name was never set.
                Return CType(Me("入院日数"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("入院日数") = value
            End Set
        End Property
    End Class

    Public Class パス分類名マスタDataTable
        Inherits CpathTable(Of パス分類名マスタRow)

        ''' <summary>
        ''' Category code and name. frmEntBunrui binds this table as a whole, while パス項目マスタ rows
        ''' refer to a category by its パス分類コード value.
        ''' </summary>
        Public Sub New()
            MyBase.New("パス分類名マスタ")
            AddColumn("パス分類コード", GetType(String))
            AddColumn("パス分類名", GetType(String))
        End Sub
    End Class

    Public Class パス分類名マスタRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property パス分類コード() As String
            Get
                Return CType(Me("パス分類コード"), String)
            End Get
            Set(ByVal value As String)
                Me("パス分類コード") = value
            End Set
        End Property

        Public Property パス分類名() As String
            Get
                Return CType(Me("パス分類名"), String)
            End Get
            Set(ByVal value As String)
                Me("パス分類名") = value
            End Set
        End Property
    End Class

    Public Class パス項目マスタDataTable
        Inherits CpathTable(Of パス項目マスタRow)

        ''' <summary>
        ''' Items per category. 項目名カナ, 複数回観察, 測定単位 and 所見形式 get defaults, so their getters work on a
        ''' new row; パス分類コード, パス項目コード, パス項目名 and 項目タイプ have none and read as DBNull until set.
        ''' </summary>
        Public Sub New()
            MyBase.New("パス項目マスタ")
            ' frmEntPathMast filters its grid on this column and, while it is open, sets the
            ' column's default to the category being edited.
            AddColumn("パス分類コード", GetType(String))
            AddColumn("パス項目コード", GetType(String))
            AddColumn("パス項目名", GetType(String))
            AddColumn("項目名カナ", GetType(String), "")
            AddColumn("項目タイプ", GetType(Integer))
            AddColumn("複数回観察", GetType(Boolean), False)
            AddColumn("測定単位", GetType(String), "")
            AddColumn("所見形式", GetType(Integer), 0)
        End Sub
    End Class

    Public Class パス項目マスタRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property パス分類コード() As String
            Get
                Return CType(Me("パス分類コード"), String)
            End Get
            Set(ByVal value As String)
                Me("パス分類コード") = value
            End Set
        End Property

        Public Property パス項目コード() As String
            Get
                Return CType(Me("パス項目コード"), String)
            End Get
            Set(ByVal value As String)
                Me("パス項目コード") = value
            End Set
        End Property

        Public Property パス項目名() As String
            Get
                Return CType(Me("パス項目名"), String)
            End Get
            Set(ByVal value As String)
                Me("パス項目名") = value
            End Set
        End Property

        Public Property 項目名カナ() As String
            Get
                Return CType(Me("項目名カナ"), String)
            End Get
            Set(ByVal value As String)
                Me("項目名カナ") = value
            End Set
        End Property

        Public Property 項目タイプ() As Integer
            Get
                ' With no column default, a new row holds DBNull here, and CType to Integer throws
                ' InvalidCastException until a type is stored.
                Return CType(Me("項目タイプ"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("項目タイプ") = value
            End Set
        End Property

        Public Property 複数回観察() As Boolean
            Get
                ' A new row reads False from the column default rather than failing.
                Return CType(Me("複数回観察"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("複数回観察") = value
            End Set
        End Property

        Public Property 測定単位() As String
            Get
                Return CType(Me("測定単位"), String)
            End Get
            Set(ByVal value As String)
                Me("測定単位") = value
            End Set
        End Property

        Public Property 所見形式() As Integer
            Get
                ' Holds the same Integer type as 所見形式マスタ's 所見形式コード; a new row reads 0 from the
                ' column default.
                Return CType(Me("所見形式"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("所見形式") = value
            End Set
        End Property
    End Class

    Public Class 所見形式マスタDataTable
        Inherits CpathTable(Of 所見形式マスタRow)

        Public Sub New()
            ' An Integer code with its text. No constraint ties these codes to the 所見形式 column of
            ' パス項目マスタ.
            MyBase.New("所見形式マスタ")
            AddColumn("所見形式コード", GetType(Integer))
            AddColumn("所見形式", GetType(String))
        End Sub
    End Class

    Public Class 所見形式マスタRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 所見形式コード() As Integer
            Get
                Return CType(Me("所見形式コード"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("所見形式コード") = value
            End Set
        End Property

        Public Property 所見形式() As String
            Get
                Return CType(Me("所見形式"), String)
            End Get
            Set(ByVal value As String)
                Me("所見形式") = value
            End Set
        End Property
    End Class

    Public Class 項目タイプマスタDataTable
        Inherits CpathTable(Of 項目タイプマスタRow)

        Public Sub New()
            ' An Integer type number with its name. パス項目マスタ's 項目タイプ column holds the same Integer
            ' type, though no relation links the two.
            MyBase.New("項目タイプマスタ")
            AddColumn("項目タイプ", GetType(Integer))
            AddColumn("項目タイプ名称", GetType(String))
        End Sub
    End Class

    Public Class 項目タイプマスタRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 項目タイプ() As Integer
            Get
                Return CType(Me("項目タイプ"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("項目タイプ") = value
            End Set
        End Property

        Public Property 項目タイプ名称() As String
            Get
                Return CType(Me("項目タイプ名称"), String)
            End Get
            Set(ByVal value As String)
                Me("項目タイプ名称") = value
            End Set
        End Property
    End Class

    Public Class 疾病別クリニカルパスDataTable
        Inherits CpathTable(Of 疾病別クリニカルパスRow)

        ''' <summary>
        ''' One saved path per department and disease code pair, held as a single string in 内容.
        ''' Nothing enforces one row per pair, so code saving a path must find and replace an
        ''' existing row itself to avoid duplicates.
        ''' </summary>
        Public Sub New()
            MyBase.New("疾病別クリニカルパス")
            AddColumn("診療科目コード", GetType(String))
            AddColumn("疾病コード", GetType(String))
            AddColumn("内容", GetType(String))
        End Sub

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder builds this row type. The row starts detached,
        ''' with DBNull in all three columns, and is neither in the table nor written by WriteXml
        ''' until Add疾病別クリニカルパスRow.
        ''' </summary>
        Public Function New疾病別クリニカルパスRow() As 疾病別クリニカルパスRow
            Return CType(Me.NewRow(), 疾病別クリニカルパスRow)
        End Function

        Public Sub Add疾病別クリニカルパスRow(ByVal row As 疾病別クリニカルパスRow)
            ' Rows.Add throws ArgumentException for a row that already belongs to a table, so each
            ' row can be added only once.
            Me.Rows.Add(row)
        End Sub
    End Class

    Public Class 疾病別クリニカルパスRow
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 診療科目コード() As String
            Get
                Return CType(Me("診療科目コード"), String)
            End Get
            Set(ByVal value As String)
                Me("診療科目コード") = value
            End Set
        End Property

        Public Property 疾病コード() As String
            Get
                Return CType(Me("疾病コード"), String)
            End Get
            Set(ByVal value As String)
                Me("疾病コード") = value
            End Set
        End Property

        Public Property 内容() As String
            Get
                ' 内容 has no default, so reading it before it is set throws InvalidCastException.
                Return CType(Me("内容"), String)
            End Get
            Set(ByVal value As String)
                Me("内容") = value
            End Set
        End Property
    End Class

    Public Class 印字条件DataTable
        Inherits CpathTable(Of 印字条件Row)

        Public Sub New()
            ' Print settings keyed by department and disease code, like the saved paths. None of
            ' the 18 columns has a default, so a row made by New印字条件Row must have every field set
            ' before any of its getters is read.
            MyBase.New("印字条件")
            AddColumn("診療科目コード", GetType(String))
            AddColumn("疾病コード", GetType(String))
            AddColumn("ページサイズ", GetType(String))
            AddColumn("給紙方法", GetType(String))
            AddColumn("用紙の向き", GetType(Boolean))
            AddColumn("余白上", GetType(Integer))
            AddColumn("余白下", GetType(Integer))
            AddColumn("余白右", GetType(Integer))
            AddColumn("余白左", GetType(Integer))
            AddColumn("ページ内日数", GetType(Integer))
            AddColumn("フォント名称", GetType(String))
            ' フォントサイズ is Single, so a fractional size such as 10.5 is kept, unlike the Integer
            ' margins, line spacing and paper sizes.
            AddColumn("フォントサイズ", GetType(Single))
            AddColumn("フォント太字", GetType(Boolean))
            AddColumn("フォント斜体", GetType(Boolean))
            AddColumn("行間", GetType(Integer))
            AddColumn("印字プリンタ", GetType(String))
            AddColumn("用紙W", GetType(Integer))
            AddColumn("用紙H", GetType(Integer))
        End Sub

        Public Function New印字条件Row() As 印字条件Row
            ' Same cast as for the path rows. The result is detached, with DBNull in every column,
            ' until it is passed to Add印字条件Row.
            Return CType(Me.NewRow(), 印字条件Row)
        End Function

        Public Sub Add印字条件Row(ByVal row As 印字条件Row)
            ' Adding the row is what lets WriteXml save it; adding the same row twice throws.
            Me.Rows.Add(row)
        End Sub
    End Class

    Public Class 印字条件Row
        Inherits DataRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Public Property 診療科目コード() As String
            Get
                Return CType(Me("診療科目コード"), String)
            End Get
            Set(ByVal value As String)
                Me("診療科目コード") = value
            End Set
        End Property

        Public Property 疾病コード() As String
            Get
                Return CType(Me("疾病コード"), String)
            End Get
            Set(ByVal value As String)
                Me("疾病コード") = value
            End Set
        End Property

        Public Property ページサイズ() As String
            Get
                Return CType(Me("ページサイズ"), String)
            End Get
            Set(ByVal value As String)
                Me("ページサイズ") = value
            End Set
        End Property

        Public Property 給紙方法() As String
            Get
                Return CType(Me("給紙方法"), String)
            End Get
            Set(ByVal value As String)
                Me("給紙方法") = value
            End Set
        End Property

        Public Property 用紙の向き() As Boolean
            Get
                ' A Boolean column with no default, so a row whose 用紙の向き was never set throws here
                ' rather than reading False.
                Return CType(Me("用紙の向き"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("用紙の向き") = value
            End Set
        End Property

        Public Property 余白上() As Integer
            Get
                Return CType(Me("余白上"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("余白上") = value
            End Set
        End Property

        Public Property 余白下() As Integer
            Get
                Return CType(Me("余白下"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("余白下") = value
            End Set
        End Property

        Public Property 余白右() As Integer
            Get
                Return CType(Me("余白右"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("余白右") = value
            End Set
        End Property

        Public Property 余白左() As Integer
            Get
                Return CType(Me("余白左"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("余白左") = value
            End Set
        End Property

        Public Property ページ内日数() As Integer
            Get
                Return CType(Me("ページ内日数"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ページ内日数") = value
            End Set
        End Property

        Public Property フォント名称() As String
            Get
                Return CType(Me("フォント名称"), String)
            End Get
            Set(ByVal value As String)
                Me("フォント名称") = value
            End Set
        End Property

        Public Property フォントサイズ() As Single
            Get
                ' CType to Single on DBNull throws, as the other getters do.
                Return CType(Me("フォントサイズ"), Single)
            End Get
            Set(ByVal value As Single)
                Me("フォントサイズ") = value
            End Set
        End Property

        Public Property フォント太字() As Boolean
            Get
                Return CType(Me("フォント太字"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("フォント太字") = value
            End Set
        End Property

        Public Property フォント斜体() As Boolean
            Get
                Return CType(Me("フォント斜体"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("フォント斜体") = value
            End Set
        End Property

        Public Property 行間() As Integer
            Get
                Return CType(Me("行間"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("行間") = value
            End Set
        End Property

        Public Property 印字プリンタ() As String
            Get
                Return CType(Me("印字プリンタ"), String)
            End Get
            Set(ByVal value As String)
                Me("印字プリンタ") = value
            End Set
        End Property

        Public Property 用紙W() As Integer
            Get
                Return CType(Me("用紙W"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("用紙W") = value
            End Set
        End Property

        Public Property 用紙H() As Integer
            Get
                ' 用紙W and 用紙H are Integer with no unit fixed by this class. Like every column in
                ' this table, they throw on read until set.
                Return CType(Me("用紙H"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("用紙H") = value
            End Set
        End Property
    End Class

End Class
End Namespace
