Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms

Namespace Forms
Public Class NumericTextBox
    Inherits TextBox

    ''' <summary>
    ''' Only single keystrokes are filtered here. Pasted text is not checked, so Text can still hold
    ''' non-numeric characters.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' The accepted separators follow the current culture; for example, de-DE uses "," as its
        ' decimal separator.
        Dim nfi As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
        Dim decimalSeparator, groupSeparator, minusSign As String
        decimalSeparator = nfi.NumberDecimalSeparator
        groupSeparator = nfi.NumberGroupSeparator
        minusSign = nfi.NegativeSign
        Dim keyInput As String = e.KeyChar.ToString()

        If Char.IsDigit(e.KeyChar) Then
            'Digits are OK
        ElseIf keyInput.Equals(decimalSeparator) _
            OrElse keyInput.Equals(groupSeparator) _
            OrElse keyInput.Equals(minusSign) Then
            ' Decimal separator, group separator, and minus sign are OK
        ElseIf e.KeyChar = vbBack Then
            'Backspace key is OK
        Else
            'Swallow this invalid key
            e.Handled = True
        End If
    End Sub

    Public ReadOnly Property IntValue() As Integer
        Get
            ' This throws on empty text, on a fractional value, or on a value outside Integer
            ' range; group separators, which the key filter lets in, are accepted.
            Return Integer.Parse(Me.Text, NumberStyles.Integer Or NumberStyles.AllowThousands)
        End Get
    End Property

    Public ReadOnly Property DecimalValue() As Decimal
        Get
            Try
                Return Decimal.Parse(Me.Text)
            Catch ex As Exception
                ' Any text that fails to parse, including empty text, reads as 0.
                Return 0D
            End Try

        End Get
    End Property

End Class
End Namespace
