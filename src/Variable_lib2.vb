' Defines the phase angles, in degrees, of an ideal resistance, inductance and capacitance.
' GetFreqIndex maps a frequency to a CounterFrequencyOption value for a given model.
Imports BatteryImpedanceMeterApplication.Functions.Val

Module Variable_lib2
    '--------------------------------------------------------------------------------
    '  各種定数の宣言
    '--------------------------------------------------------------------------------
    Public Const PHASE_R As Double = 0.0
    Public Const PHASE_L As Double = 90.0
    Public Const PHASE_C As Double = -90.0

    Public Function GetFreqIndex(ByVal freq As Double, ByVal model As Integer) As Integer
        Dim freqindex As Integer = 0

        ' Model 0 covers frequencies up to 5 MHz, and every other model up to 200 kHz. A frequency
        ' above that range matches no branch and returns 0.
        Select Case model
            Case 0
                ' The bands below 1 kHz use strict <, and the higher ones use <=. Exactly 1 kHz is
                ' not < 1 kHz, so it falls to f10k, and exactly 10 kHz also gives f10k. A negative
                ' frequency passes the first < test and gives f0_1k.
                If freq = 0.0 Then
                    freqindex = CounterFrequencyOption.f0k_05
                ElseIf freq < 0.1 * kHz Then
                    freqindex = CounterFrequencyOption.f0_1k
                ElseIf freq < 1.0 * kHz Then
                    freqindex = CounterFrequencyOption.f1k
                ElseIf freq <= 10.0 * kHz Then
                    freqindex = CounterFrequencyOption.f10k
                ElseIf freq <= 100.0 * kHz Then
                    freqindex = CounterFrequencyOption.f100k
                ElseIf freq <= 1.0 * MHz Then
                    freqindex = CounterFrequencyOption.f1M
                ElseIf freq <= 5.0 * MHz Then
                    freqindex = CounterFrequencyOption.f5M
                End If
            Case Else
                If freq = 0.0 Then
                    freqindex = CounterFrequencyOption.f0k_05
                ElseIf freq < 0.1 * kHz Then
                    freqindex = CounterFrequencyOption.f0_1k
                ElseIf freq < 1.0 * kHz Then
                    freqindex = CounterFrequencyOption.f1k
                ElseIf freq <= 10.0 * kHz Then
                    freqindex = CounterFrequencyOption.f10k
                ElseIf freq <= 100.0 * kHz Then
                    freqindex = CounterFrequencyOption.f100k
                ElseIf freq <= 200.0 * kHz Then
                    freqindex = CounterFrequencyOption.f200k
                End If
        End Select
        Return freqindex
    End Function

End Module
