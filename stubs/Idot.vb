' Stand-in for the company's transfer-slip (IDOT) writer: stores one slip, its key and its lines,
' in the IDOTZ table of the SQLite database.

Namespace CommonLib

    Public Class clsIDOT
        ''' <summary>One slip line.</summary>
        Public Structure udtM
            Dim intLine As Integer
            Dim lngTANTO As Long
            Dim intSIIRE As Integer
            Dim intMAKER As Integer
            Dim intBUMON As Integer
            Dim intABUMON As Integer
            Dim lngJAN As Long
            Dim intITAK As Integer
            Dim intTAXKUBN As Integer
            Dim decKOSU As Decimal
            Dim decDKIN As Decimal
            Dim decDKINS As Decimal
            Dim decUKIN As Decimal
            Dim decUKINS As Decimal
            Dim decDKEI As Decimal
            Dim decDKEIS As Decimal
            Dim decUKEI As Decimal
            Dim decUKEIS As Decimal
            Dim intFRKUBN As Integer
            Dim intSKUBN As Integer
            Dim strMEMO As String
            Dim intZKOSIN As Integer
            Dim intNDATE As Integer
            Dim strHINBAN As String
            Dim intCOLONO As Integer
            Dim intSIZENO As Integer
            Dim intKISETU As Integer
            Dim strCOLONAME As String
            Dim strSIZENAME As String
            Dim intERR As Integer
        End Structure

        ''' <summary>The slip key shared by its lines.</summary>
        Public Structure udtKEY
            Dim intKAISYA As Integer
            Dim intS_DATE As Integer
            Dim intTENPO As Integer
            Dim intATEN As Integer
            Dim intKUBN As Integer
            Dim intDDATE As Integer
            Dim intDENP As Integer
            Dim intNDATE As Integer
            Dim intSEQ As Integer
        End Structure

        Public mcnnMate As SqliteConnection
        Public mobjcommDB As clsCommDB
        Public mintKaisya As Integer
        Public mlngTANTO As Long
        Public mstrPGMID As String
        Public mintTNMTNO As Integer
        Public mudtM() As udtM
        ''' <summary>Last index of mudtM; line 0 is unused.</summary>
        Public mintM_udt_Max As Integer
        Public mudtKey As udtKEY

        ''' <summary>Inserts lines 1 to mintM_udt_Max with the key in one transaction. Each write is one
        ''' slip: its lines get the key's SEQ, or the next free SEQ when the key has none.</summary>
        Public Function FncIdotz_Insert_Syori() As Boolean
            Using trn As SqliteTransaction = mcnnMate.BeginTransaction()
                Try
                    If mudtKey.intSEQ = 0 Then
                        Using cmd As SqliteCommand = fncCommand(mcnnMate, "SELECT IFNULL(MAX(SEQ), 0) + 1 FROM IDOTZ")
                            cmd.Transaction = trn
                            mudtKey.intSEQ = CInt(cmd.ExecuteScalar())
                        End Using
                    End If
                    For intI As Integer = 1 To mintM_udt_Max
                        With mudtM(intI)
                            Using cmd As SqliteCommand = fncCommand(mcnnMate,
                                "INSERT INTO IDOTZ VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, " &
                                "@p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27, @p28, @p29, @p30, @p31, @p32, @p33, @p34, @p35, @p36, @p37, @p38, @p39, @p40, @p41)",
                                mudtKey.intKAISYA, mudtKey.intS_DATE, mudtKey.intTENPO, mudtKey.intATEN, mudtKey.intKUBN, mudtKey.intDDATE,
                                mudtKey.intDENP, mudtKey.intNDATE, mudtKey.intSEQ, mlngTANTO, mstrPGMID, mintTNMTNO,
                                .intLine, .lngTANTO, .intSIIRE, .intMAKER, .intBUMON, .intABUMON, .lngJAN, .intITAK, .intTAXKUBN,
                                .decKOSU, .decDKIN, .decDKINS, .decUKIN, .decUKINS, .decDKEI, .decDKEIS, .decUKEI, .decUKEIS,
                                .intFRKUBN, .intSKUBN, .strMEMO, .intZKOSIN, .intNDATE, .strHINBAN, .intCOLONO, .intSIZENO,
                                .intKISETU, .strCOLONAME, .strSIZENAME, .intERR)
                                cmd.Transaction = trn
                                cmd.ExecuteNonQuery()
                            End Using
                        End With
                    Next
                    trn.Commit()
                    Return True
                Catch ex As Exception
                    trn.Rollback()
                    mobjcommDB.psbログ出力ERR_LOG(mstrPGMID, ex.Message, ex)
                    Return False
                End Try
            End Using
        End Function
    End Class
End Namespace
