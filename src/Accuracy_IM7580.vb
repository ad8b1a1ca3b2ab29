''' <summary>
''' Computes percentage error limits for an impedance magnitude and phase reading from the settings
''' Freq, Power and Rate, and a separate DC-resistance figure. Callers set those three values
''' through the second constructor or SetParameter, then call CalcAccurZPh, which runs CalcEa,
''' CalcZs, CalcYo, CalcEb, CalcAccurZ and CalcAccurPh in that order because each step reads fields
''' the earlier ones wrote. CalcMinMaxZPh must come afterwards, since it turns AccurZ and AccurPh
''' into bounds around a reading. Each Calc function catches exceptions, stores the message in
''' ErrorMessage and returns False.
''' </summary>
Public Class Accuracy_IM7580
    Property Freq As Double = 0
    Property Power As Double = 0
    ''' <summary>
    ''' Only the values 0, 1 and 2 match a case in the Calc methods; any other Rate leaves the table
    ''' increment or K at 0.
    ''' </summary>
    Property Rate As Integer = 0
    Property Ea As Double = 0
    Property Zs As Double = 0
    Property Yo As Double = 0
    Property Eb As Double = 0
    Property AccurZ As Double = 0
    Property AccurPh As Double = 0
    Property AccurRDC As Double = 0
    Property MinZ As Double = 0
    Property MaxZ As Double = 0
    Property MinPh As Double = 0
    Property MaxPh As Double = 0
    Property ErrorMessage As String = ""
    Public Sub New()
        Freq = 0
        Power = 0
        Rate = 0
        Ea = 0
        Zs = 0
        Yo = 0
        Eb = 0
        AccurZ = 0
        AccurPh = 0
        AccurRDC = 0
        MinZ = 0
        MaxZ = 0
        MinPh = 0
        MaxPh = 0
        ErrorMessage = ""
    End Sub

    ''' <summary>
    ''' Sets only the three inputs; every result field keeps its initializer value of 0.
    ''' </summary>
    Public Sub New(ByVal Freq As Double, ByVal Power As Double, ByVal Rate As Integer)
        Me.Freq = Freq
        Me.Power = Power
        Me.Rate = Rate
    End Sub

    ''' <summary>
    ''' Results from an earlier calculation are not cleared here, so they stay stale until
    ''' CalcAccurZPh runs again.
    ''' </summary>
    Public Sub SetParameter(ByVal Freq As Double, ByVal Power As Double, ByVal Rate As Integer)
        Me.Freq = Freq
        Me.Power = Power
        Me.Rate = Rate
    End Sub

    Public Function CalcEa() As Boolean
        Dim K As Double = 0
        Dim Eainc As Double = 0
        Try
            ' At Power of -7 or above the increment comes from a fixed table; below it, the
            ' increment grows exponentially as Power falls.
            If Power >= -7 Then
                If Freq <= 100 Then
                    Select Case Rate
                        Case 0
                            Eainc = 0.09
                        Case 1
                            Eainc = 0.06
                        Case 2
                            Eainc = 0.036
                    End Select
                Else
                    Select Case Rate
                        Case 0
                            Eainc = 0.108
                        Case 1
                            Eainc = 0.078
                        Case 2
                            Eainc = 0.039
                    End Select
                End If
            Else
                If Freq <= 100 Then
                    Select Case Rate
                        Case 0
                            K = -1.8
                        Case 1
                            K = -2.0
                        Case 2
                            K = -2.15
                    End Select
                    ' Example: Power -10, Freq 100, Rate 1 gives K -2.0 and exponent 0.46-2.0 =
                    ' -1.54, so Eainc is about 3*0.0288 = 0.0865 and Ea about 0.5865.
                    Eainc = 3 * 10 ^ (-0.046 * Power + K)
                Else
                    Select Case Rate
                        Case 0
                            K = -1.75
                        Case 1
                            K = -1.9
                        Case 2
                            K = -2.1
                    End Select
                    Eainc = 3 * 10 ^ (-0.048 * Power + K)
                End If
            End If
            Ea = 0.5 + Eainc
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function CalcZs() As Boolean
        Dim K As Double = 0
        Dim Zsinc As Double = 0
        Try
            If Power >= -7 Then
                Select Case Rate
                    Case 0
                        Zsinc = 13.5
                    Case 1
                        Zsinc = 9
                    Case 2
                        Zsinc = 5.1
                End Select
            Else
                Select Case Rate
                    Case 0
                        K = 0.35
                    Case 1
                        K = 0.2
                    Case 2
                        K = 0
                End Select
                Zsinc = 3 * 10 ^ (-0.048 * Power + K)
            End If
            ' Example: Power 0, Rate 2, Freq 1000 gives (20+5.1+500)/1000 = 0.5251.
            Zs = (20 + Zsinc + 0.5 * Freq) / 1000
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function CalcYo() As Boolean
        Dim K As Double = 0
        Dim Yoinc As Double = 0
        Try
            If Power >= -7 Then
                Select Case Rate
                    Case 0
                        Yoinc = 7.5
                    Case 1
                        Yoinc = 5.7
                    Case 2
                        Yoinc = 3.3
                End Select
            Else
                Select Case Rate
                    Case 0
                        K = 0.1
                    Case 1
                        K = 0
                    Case 2
                        K = -0.2
                End Select
                Yoinc = 3 * 10 ^ (-0.046 * Power + K)
            End If
            ' Example with the same inputs: (30+3.3+150)/1000000 = 0.0001833.
            Yo = (30 + Yoinc + 0.15 * Freq) / 1000000
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Zs and Yo must already be computed. With the values above and Z of 100, Eb is
    ''' (0.005251+0.01833)*100, about 2.358; the Zs term dominates for small Z and the Yo term for
    ''' large Z. A Z of 0 gives an infinite Eb instead of an exception, because Double division does
    ''' not throw.
    ''' </summary>
    Public Function CalcEb(ByVal Z As Double) As Boolean
        Try
            Eb = (Zs / Math.Abs(Z) + Yo * Math.Abs(Z)) * 100
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    Public Function CalcAccurZ() As Boolean
        Try
            AccurZ = Ea + Eb
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Uses the same Ea+Eb sum as AccurZ, scaled by 0.58.
    ''' </summary>
    Public Function CalcAccurPh() As Boolean
        Try
            AccurPh = 0.58 * (Ea + Eb)
        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Stops at the first step that returns False, so the fields written by the later steps keep
    ''' their previous values.
    ''' </summary>
    Public Function CalcAccurZPh(ByVal Z As Double) As Boolean
        Dim ret As Boolean = True
        ret = CalcEa()
        If ret = False Then
            Return False
        End If

        ret = CalcZs()
        If ret = False Then
            Return False
        End If

        ret = CalcYo()
        If ret = False Then
            Return False
        End If

        ret = CalcEb(Z)
        If ret = False Then
            Return False
        End If

        ret = CalcAccurZ()
        If ret = False Then
            Return False
        End If

        ret = CalcAccurPh()
        If ret = False Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The magnitude limit is relative and the phase limit is additive. For example, Z 100 with
    ''' AccurZ 2 gives 98 to 102, and Ph 30 with AccurPh 1.2 gives 28.8 to 31.2.
    ''' </summary>
    Public Sub CalcMinMaxZPh(ByVal Z As Double, ByVal Ph As Double)
        MinZ = Z * (1 - AccurZ / 100)
        MaxZ = Z * (1 + AccurZ / 100)
        MinPh = Ph - AccurPh
        MaxPh = Ph + AccurPh
    End Sub

    ''' <summary>
    ''' Depends only on DCR, not on Freq, Power or Rate. Example: DCR 10 gives 1+(0.005+0.001)*100 =
    ''' 1.6; a DCR of 0 gives infinity.
    ''' </summary>
    Public Sub CalcAccurRDC(ByVal DCR As Double)
        AccurRDC = 1 + (0.05 / DCR + DCR / 10000) * 100
    End Sub
End Class
