''' <summary>
''' Declares separator options, counter frequency bands and a value structure that groups sweep
''' settings.
''' </summary>
Public Enum DecimalOption
    Period = 0
    Comma = 1
End Enum

Public Enum ListSeparatorOption
    ''' <summary>
    ''' Comma is 0 here but 1 in DecimalOption, so the two enums' values must not be cast across
    ''' types.
    ''' </summary>
    Comma = 0
    SemiColon = 1
End Enum

'***Structure for SweepSettings***'
Public Structure STRUCTURE_SWEEP
    ''' <summary>
    ''' Dim fields in a Structure are Public, and assigning the structure copies every field.
    ''' </summary>
    Dim main_source As Integer
    Dim trig As Integer
    Dim draw As Integer
    Dim start_delaytime As Integer
    Dim sub_source As Integer
    Dim sweep_set_mode As Integer
    Dim sweep_num As Integer
    Dim sweep1_start As Double
    Dim sweep1_stop As Double
    Dim sweep1_scale As Integer
    Dim sweep2_center As Double
    Dim sweep2_span As Double
    Dim sweep3_start As Double
    Dim sweep3_step As Double
    Dim sweep4_point As Double
    Dim sweep4_interval As Integer
    Dim sweep4_timeunit As Integer
End Structure

''' <summary>
''' Frequency bands that GetFreqIndex returns, in band order.
''' </summary>
Public Enum CounterFrequencyOption
    ''' <summary>
    ''' Values run 0 to 7 without gaps, so an index maps straight to its band.
    ''' </summary>
    f0k_05 = 0
    f0_1k = 1
    f1k = 2
    f10k = 3
    f100k = 4
    f200k = 5
    f1M = 6
    f5M = 7
End Enum
