Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' The headers of the documents that move stock through warehouse documents of their own:
    ''' manufacture, shift between warehouses and stock count. Numbers run per financial year; a
    ''' header is deleted with its lines and the warehouse documents it made.
    ''' </summary>
    Public MustInherit Class StockDocH
        Inherits DocObject

        ''' <summary>
        ''' Name builds every table and column this class uses: Name &amp; "DocH", Name &amp; "DocD"
        ''' and Name &amp; "DocH_ID" in WhDocH. PublishH goes to DeleteLogged for the header and
        ''' PublishH + 1 for the lines. The subclass constructor sets both once.
        ''' </summary>
        Private ReadOnly Name As String, PublishH As Integer

        Protected Sub New(ByVal Name As String, ByVal PublishH As Integer)
            Me.Name = Name : Me.PublishH = PublishH
        End Sub

        ''' <summary>
        ''' Passes the transaction and connection on to DocObject, so that Delete_ can hand them to
        ''' the WhDocH it creates.
        ''' </summary>
        Protected Sub New(ByVal Name As String, ByVal PublishH As Integer, ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
            Me.Name = Name : Me.PublishH = PublishH
        End Sub

        Protected Function InsertH(ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String, ByVal ParamArray Warehouses() As Object) As Boolean
            Try
                ' The fixed columns come first and the subclass's warehouse columns are appended
                ' after them. Warehouses must therefore hold name and value pairs, such as
                ' "Warehouse_ID", 5. The row gets the current financial year and an MDate derived
                ' from FDate.
                Dim P As New List(Of Object)(New Object() {"FinancialYear_ID", FinancialYear_ID(), "DocNo", DocNo, "FDate", FDate, "MDate", MDate(FDate), "RowDesc", RowDesc})
                P.AddRange(Warehouses)
                ' An empty unique identifier is passed here, whereas SimpleDoc lets the caller
                ' give one.
                InsertDoc(Name & "DocH", "", P.ToArray())
                Return True
            Catch
                Return Fail(Name & "DocH.Insert_")
            End Try
        End Function

        Protected Function UpdateH(ByVal RowID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String, ByVal ParamArray Warehouses() As Object) As Boolean
            Try
                ' The financial year is not updated. When no Warehouses pairs are passed, as
                ' WarehouseComputationDocH does, the warehouse columns keep their inserted values.
                Dim P As New List(Of Object)(New Object() {"DocNo", DocNo, "FDate", FDate, "MDate", MDate(FDate), "RowDesc", RowDesc})
                P.AddRange(Warehouses)
                Return UpdateRow(Name & "DocH", RowID, P.ToArray())
            Catch
                Return Fail(Name & "DocH.Update_")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' The warehouse documents made from this header are deleted first, each through a
                ' WhDocH that shares this transaction and connection. The first one that returns
                ' False stops the delete before any line or header is removed.
                For Each R As DataRow In Table("SELECT RowID FROM WhDocH WHERE " & Name & "DocH_ID = @ID", "@ID", RowID).Rows
                    If Not New WhDocH(Tr, Cn).Delete_(CLng(R(0))) Then Return False
                Next
                ' Lines are deleted before the header. For ManufactureDocH these two calls pass 20
                ' and 19.
                DeleteLogged(Name & "DocD", PublishH + 1, Name & "DocH_ID", RowID)
                DeleteLogged(Name & "DocH", PublishH, "RowID", RowID)
                Return True
            Catch
                Return Fail(Name & "DocH.Delete_")
            End Try
        End Function

        ''' <summary>The RowID of a document of the current financial year by number, -1 when there is none.</summary>
        Public Function Get_RowID(ByVal DocNo As Long) As Long
            ' If the number occurs more than once in the year, MAX picks the highest RowID.
            Return CLng(Number("SELECT MAX(RowID) FROM " & Name & "DocH WHERE DocNo = @No AND FinancialYear_ID = @FY", -1, "@No", DocNo, "@FY", FinancialYear_ID()))
        End Function

        Public Function Get_New_DocNo() As Long
            ' Numbering runs across the whole year for this document type: with no document yet
            ' the next number is 1, and if the highest is 7 the next is 8.
            Return CLng(Number("SELECT ISNULL(MAX(DocNo), 0) + 1 FROM " & Name & "DocH WHERE FinancialYear_ID = @FY", 1, "@FY", FinancialYear_ID()))
        End Function

        Public Function IsUnique_DocNo(ByVal DocNo As Long, ByVal FinancialYear_ID As Long, ByVal RowID As Long) As Boolean
            ' The parameter FinancialYear_ID hides the FinancialYear_ID() called elsewhere, so
            ' here the caller picks the year, unlike in Get_New_DocNo and Get_RowID. The row being
            ' edited is left out by RowID.
            Return Number("SELECT COUNT(*) FROM " & Name & "DocH WHERE DocNo = @No AND FinancialYear_ID = @FY AND RowID <> @RowID", 0,
                          "@No", DocNo, "@FY", FinancialYear_ID, "@RowID", RowID) = 0
        End Function

        ''' <summary>
        ''' Names and Joins must agree, since every alias used in Names needs a join in Joins. This
        ''' is why ShiftDocH overrides both together.
        ''' </summary>
        Protected Overridable ReadOnly Property Names As String
            Get
                Return ", W.RowName AS Warehouse_ID_N, FR.RowName AS Fix_RecordStatusType_ID_N"
            End Get
        End Property

        Protected Overridable ReadOnly Property Joins As String
            Get
                Return " LEFT JOIN Warehouse W ON W.RowID = T.Warehouse_ID LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"
            End Get
        End Property

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            ' Names and Joins are read through the overridable properties, so a ShiftDocH gets
            ' both of its warehouse names.
            Return SelectRowsJoin(Name & "DocH", Names, Joins, " AND RowID = @RowID", "@RowID", RowID)
        End Function

        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Where As String) As DataTable
            ' BETWEEN includes both dates. Where is appended as further conditions, so it has to
            ' open with AND.
            Return SelectRowsJoin(Name & "DocH", Names, Joins, " AND FDate BETWEEN @F1 AND @F2 " & Where, "@F1", FDate1, "@F2", FDate2)
        End Function

    End Class

    ''' <summary>Manufacture documents: the products made (ManufactureDocD) enter the warehouse and their formulas' materials leave it.</summary>
    Public Class ManufactureDocH
        Inherits StockDocH

        Public Sub New()
            ' Uses the tables ManufactureDocH and ManufactureDocD. Delete_ logs 19 for the header
            ' and 20 for the lines.
            MyBase.New("Manufacture", 19)
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New("Manufacture", 19, Tr, Cn)
        End Sub

        Public Function Insert_(ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            ' One warehouse column, appended after the fixed header columns.
            Return InsertH(DocNo, FDate, RowDesc, "Warehouse_ID", Warehouse_ID)
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            Return UpdateH(RowID, DocNo, FDate, RowDesc, "Warehouse_ID", Warehouse_ID)
        End Function

    End Class

    ''' <summary>Shift documents: goods move from one warehouse to another.</summary>
    Public Class ShiftDocH
        Inherits StockDocH

        Public Sub New()
            ' Delete_ logs 25 for the header and 26 for the lines.
            MyBase.New("Shift", 25)
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New("Shift", 25, Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Names As String
            Get
                ' Warehouse appears under two aliases, one for each side, and each is joined in
                ' Joins below.
                Return ", W1.RowName AS Warehouse_ID_From_N, W2.RowName AS Warehouse_ID_To_N, FR.RowName AS Fix_RecordStatusType_ID_N"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins As String
            Get
                Return " LEFT JOIN Warehouse W1 ON W1.RowID = T.Warehouse_ID_From LEFT JOIN Warehouse W2 ON W2.RowID = T.Warehouse_ID_To" &
                    " LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"
            End Get
        End Property

        Public Function Insert_(ByVal Warehouse_ID_From As Long, ByVal Warehouse_ID_To As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            ' Both warehouses are written, the From column first.
            Return InsertH(DocNo, FDate, RowDesc, "Warehouse_ID_From", Warehouse_ID_From, "Warehouse_ID_To", Warehouse_ID_To)
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal Warehouse_ID_From As Long, ByVal Warehouse_ID_To As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            Return UpdateH(RowID, DocNo, FDate, RowDesc, "Warehouse_ID_From", Warehouse_ID_From, "Warehouse_ID_To", Warehouse_ID_To)
        End Function

    End Class

    ''' <summary>Stock-count documents: each good counted is set to its count by a decrease and an increase document.</summary>
    Public Class WarehouseComputationDocH
        Inherits StockDocH

        Public Sub New()
            ' Delete_ logs 30 for the header and 31 for the lines.
            MyBase.New("WarehouseComputation", 30)
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New("WarehouseComputation", 30, Tr, Cn)
        End Sub

        Public Function Insert_(ByVal Warehouse_ID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            Return InsertH(DocNo, FDate, RowDesc, "Warehouse_ID", Warehouse_ID)
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal RowDesc As String) As Boolean
            ' No warehouse pair is passed, so an update keeps the warehouse the document was
            ' inserted with.
            Return UpdateH(RowID, DocNo, FDate, RowDesc)
        End Function

    End Class

End Namespace
