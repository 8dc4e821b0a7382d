' Stand-in for the company's tax calculator and JAN check-digit classes.

Namespace CommonLib

    Public Class clsTAX
        ''' <summary>Tax rate in percent.</summary>
        Public mintTAX As Integer
        ''' <summary>0 rounds, 1 cuts, 2 rounds up.</summary>
        Public mintInType As Integer
        ''' <summary>Amount without tax.</summary>
        Public mdecTAXOutData As Decimal
        Private mintKeta As Integer
        Private mdecInData As Decimal

        ''' <summary>Decimals the results keep.</summary>
        Public Property mintInKeta() As Integer
            Get
                Return mintKeta
            End Get
            Set(value As Integer)
                mintKeta = value
            End Set
        End Property

        ''' <summary>Amount with tax.</summary>
        Public Property mdecTAXInData() As Decimal
            Get
                Return mdecInData
            End Get
            Set(value As Decimal)
                mdecInData = value
            End Set
        End Property

        ''' <summary>Tax-inclusive amount from mdecTAXOutData.</summary>
        Public Sub subTAXIN()
            mdecInData = fncRound(mdecTAXOutData * (100 + mintTAX) / 100)
        End Sub

        ''' <summary>Amount without tax from mdecTAXInData.</summary>
        Public Sub subTAXOut()
            mdecTAXOutData = fncRound(mdecInData * 100 / (100 + mintTAX))
        End Sub

        Private Function fncRound(ByVal decData As Decimal) As Decimal
            Dim decScale As Decimal = CDec(10 ^ mintKeta)
            Select Case mintInType
                Case 1
                    Return Decimal.Truncate(decData * decScale) / decScale
                Case 2
                    Return Math.Sign(decData) * Math.Ceiling(Math.Abs(decData) * decScale) / decScale
                Case Else
                    Return Math.Round(decData, mintKeta, MidpointRounding.AwayFromZero)
            End Select
        End Function
    End Class

    Public Class clsJan
        Public mlngInJAN As Long

        ''' <summary>True when the code has 13 or 8 digits and a right check digit.</summary>
        Public Function fncＪＡＮ_Chk() As Boolean
            Dim strJAN As String = mlngInJAN.ToString()
            If strJAN.Length <> 13 AndAlso strJAN.Length <> 8 Then Return False
            Dim intSum As Integer = 0
            ' Weights 3 and 1 alternate leftwards from the digit before the check digit.
            For intI As Integer = strJAN.Length - 2 To 0 Step -1
                intSum += CInt(strJAN.Substring(intI, 1)) * If((strJAN.Length - 2 - intI) Mod 2 = 0, 3, 1)
            Next
            Return (10 - intSum Mod 10) Mod 10 = CInt(strJAN.Substring(strJAN.Length - 1))
        End Function
    End Class
End Namespace
