Public Class ComboItem  'ComboBox에 사용하는 항목 전용의 클래스
    Public Text As String 'ComboBox에 표시할 문자 
    Public Value As String 'ComboBox의 해당 항목의 실제값 
    ''' <summary>
    ''' datetime is only stored with the item. ToString ignores it, so the list never shows it.
    ''' </summary>
    Public datetime As New DateTime
    Public Sub New(ByVal value As String, ByVal dt As DateTime, ByVal text As String) 'constructor 
        Me.Text = text 'text 속성에 표시할 문자를 대입 
        Me.datetime = dt
        Me.Value = value 'value속성에 값을 대입 
    End Sub

    Public Overrides Function ToString() As String  'ToString() 메소드를 오버라이드 
        Return Me.Text 'ToString() 메서드가 Text속성값을 반환하도록 한다 
    End Function
End Class
