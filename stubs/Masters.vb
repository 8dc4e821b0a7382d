' Stand-in for the company's master-table classes (store, department, staff, supplier, system,
' maker, class, part number, other names, product, tax), reading the SQLite tables of Schema.sql.

Namespace CommonLib

    Public MustInherit Class clsMaster
        Public mcnnMate As SqliteConnection
        Public mobjcommDB As clsCommDB
        Public mintKAISYA As Integer

        Protected MustOverride ReadOnly Property mstrTable As String

        ''' <summary>Fills the key columns that the caller added to dt with the company's rows.</summary>
        Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
            Using cmd As SqliteCommand = fncCommand(mcnnMate, "SELECT * FROM " & mstrTable & " WHERE KAISYA = @p0", mintKAISYA)
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        Dim row As DataRow = dt.NewRow()
                        For Each col As DataColumn In dt.Columns
                            row(col) = rdr(col.ColumnName)
                        Next
                        dt.Rows.Add(row)
                    End While
                End Using
            End Using
            Return True
        End Function
    End Class

    Public Class clsTenpo
        Inherits clsMaster
        Protected Overrides ReadOnly Property mstrTable As String = "TENPO"
    End Class

    Public Class clsMaker
        Inherits clsMaster
        Protected Overrides ReadOnly Property mstrTable As String = "MAKER"
    End Class

    Public Class clsClass
        Inherits clsMaster
        Protected Overrides ReadOnly Property mstrTable As String = "CLASS"
    End Class

    Public Class clsHinban
        Inherits clsMaster
        Protected Overrides ReadOnly Property mstrTable As String = "HINBAN"
    End Class

    Public Class clsSiire
        Inherits clsMaster
        Public Structure udtSIIRE
            Dim mintSOUGAKU As Integer
        End Structure
        Public mudtSIIRE(0) As udtSIIRE
        Protected Overrides ReadOnly Property mstrTable As String = "SIIRE"
    End Class

    Public Class clsBumon
        Inherits clsMaster
        Public Structure udtBUMON
            Dim mintKAISYA As Integer
            Dim mintCD As Integer
            Dim mintSIRTAX As Integer
            Dim mintTAXNO As Integer
        End Structure
        Public mudtBUMON(0) As udtBUMON
        Protected Overrides ReadOnly Property mstrTable As String = "BUMON"

        Public Sub sub部門_Clear_All()
            mudtBUMON(0) = New udtBUMON
        End Sub

        Public Function fnc部門_get() As Boolean
            With mudtBUMON(0)
                Dim row As DataRow = fncRow(mcnnMate, "SELECT SIRTAX, TAXNO FROM BUMON WHERE KAISYA = @p0 AND CD = @p1", .mintKAISYA, .mintCD)
                If row Is Nothing Then Return False
                .mintSIRTAX = CInt(row("SIRTAX"))
                .mintTAXNO = CInt(row("TAXNO"))
            End With
            Return True
        End Function
    End Class

    Public Class clsTanto
        Inherits clsMaster
        Public mlngCD As Long
        Public mstrTANTO_Name As String
        Public mintPassWord As Integer
        Public mintLevel As Integer
        Protected Overrides ReadOnly Property mstrTable As String = "TANTO"

        Public Function fncTANTO_Check() As Boolean
            Dim row As DataRow = fncRow(mcnnMate, "SELECT NAME, PASSWORD, LEVEL FROM TANTO WHERE KAISYA = @p0 AND CD = @p1", mintKAISYA, mlngCD)
            If row Is Nothing Then Return False
            mstrTANTO_Name = row("NAME").ToString()
            mintPassWord = CInt(row("PASSWORD"))
            mintLevel = CInt(row("LEVEL"))
            Return True
        End Function
    End Class

    Public Class clsSystm
        Inherits clsMaster
        Public Structure udtSYSTM
            Dim mintKAISYA As Integer
            Dim mintSIRLOCK As Integer
            Dim mintHASU As Integer
            Dim mintIDDENGYO As Integer
        End Structure
        Public mudtSYSTM(0) As udtSYSTM
        Protected Overrides ReadOnly Property mstrTable As String = "SYSTM"

        Public Sub subシステム_Clear_All()
            mudtSYSTM(0) = New udtSYSTM
        End Sub

        Public Function fncシステム_get() As Boolean
            With mudtSYSTM(0)
                Dim row As DataRow = fncRow(mcnnMate, "SELECT SIRLOCK, HASU, IDDENGYO FROM SYSTM WHERE KAISYA = @p0", .mintKAISYA)
                If row Is Nothing Then Return False
                .mintSIRLOCK = CInt(row("SIRLOCK"))
                .mintHASU = CInt(row("HASU"))
                .mintIDDENGYO = CInt(row("IDDENGYO"))
            End With
            Return True
        End Function
    End Class

    Public Class clsSname
        Inherits clsMaster
        Public Structure udtSNAME
            Dim mintKAISYA As Integer
            Dim mintMAIN As Integer
            Dim mlngSUB As Long
            Dim mdecVALUE1 As Decimal
            Dim mdecVALUE2 As Decimal
        End Structure
        Public mudtSNAME(0) As udtSNAME
        Protected Overrides ReadOnly Property mstrTable As String = "SNAME"

        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim row As DataRow = fncRow(mcnnMate, "SELECT VALUE1, VALUE2 FROM SNAME WHERE KAISYA = @p0 AND Main = @p1 AND Sub = @p2", .mintKAISYA, .mintMAIN, .mlngSUB)
                If row Is Nothing Then Return False
                .mdecVALUE1 = CDec(row("VALUE1"))
                .mdecVALUE2 = CDec(row("VALUE2"))
            End With
            Return True
        End Function
    End Class

    Public Class clsTaxMF
        Inherits clsMaster
        Public mintCD As Integer
        Public mintZDATE As Integer
        Public mdecRITU1 As Decimal
        Public mdecRITU2 As Decimal
        Protected Overrides ReadOnly Property mstrTable As String = "TAXMF"

        Public Function fncTAXMF_Check() As Boolean
            Dim row As DataRow = fncRow(mcnnMate, "SELECT ZDATE, RITU1, RITU2 FROM TAXMF WHERE KAISYA = @p0 AND CD = @p1", mintKAISYA, mintCD)
            If row Is Nothing Then Return False
            mintZDATE = CInt(row("ZDATE"))
            mdecRITU1 = CDec(row("RITU1"))
            mdecRITU2 = CDec(row("RITU2"))
            Return True
        End Function
    End Class

    Public Class clsSyohn
        Inherits clsMaster
        Public Structure udtSYOHN
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            Dim mlngCD As Long
            Dim mdecDKIN As Decimal
            Dim mdecDKINS As Decimal
            Dim mdecUKIN As Decimal
            Dim mdecUKINS As Decimal
            Dim mintSIIRE As Integer
            Dim mlngTANTO As Long
            Dim mintMAKER As Integer
            Dim mintBUMON As Integer
            Dim mintITAK As Integer
            Dim mintURITAX As Integer
            Dim mstrHINBAN As String
            Dim mintCOLONO As Integer
            Dim mintSIZENO As Integer
            Dim mintKISETU As Integer
            Dim mstrCOLOR As String
            Dim mstrSSIZE As String
        End Structure
        Public mudtSYOHN(0) As udtSYOHN
        Public mbln有効(80) As Boolean
        ''' <summary>0: a product of store 0 serves every store; else only the store's own counts.</summary>
        Public mintSyohnTenpoLock As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long
        Protected Overrides ReadOnly Property mstrTable As String = "SYOHN"

        Public Sub sub商品_Clear_All()
            mudtSYOHN(0) = New udtSYOHN
        End Sub

        Public Function fncSyohn_Check() As Boolean
            Return fncRow(mcnnMate, "SELECT CD FROM SYOHN WHERE KAISYA = @p0 AND CD = @p1 AND (TENPO = @p2 OR (@p3 = 0 AND TENPO = 0))",
                          mintKAISYA, mlngCd, mintTenpo, mintSyohnTenpoLock) IsNot Nothing
        End Function

        Public Function fnc商品_get() As Boolean
            With mudtSYOHN(0)
                Dim row As DataRow = fncRow(mcnnMate, "SELECT * FROM SYOHN WHERE KAISYA = @p0 AND TENPO = @p1 AND CD = @p2", .mintKAISYA, .mintTENPO, .mlngCD)
                If row Is Nothing Then Return False
                .mdecDKIN = CDec(row("DKIN"))
                .mdecDKINS = CDec(row("DKINS"))
                .mdecUKIN = CDec(row("UKIN"))
                .mdecUKINS = CDec(row("UKINS"))
                .mintSIIRE = CInt(row("SIIRE"))
                .mlngTANTO = CLng(row("TANTO"))
                .mintMAKER = CInt(row("MAKER"))
                .mintBUMON = CInt(row("BUMON"))
                .mintITAK = CInt(row("ITAK"))
                .mintURITAX = CInt(row("URITAX"))
                .mstrHINBAN = row("HINBAN").ToString()
                .mintCOLONO = CInt(row("COLONO"))
                .mintSIZENO = CInt(row("SIZENO"))
                .mintKISETU = CInt(row("KISETU"))
                .mstrCOLOR = row("COLOR").ToString()
                .mstrSSIZE = row("SSIZE").ToString()
            End With
            Return True
        End Function
    End Class
End Namespace
