' Extends DateTimePicker so that opening the drop-down makes WndProc swallow the next window
' message instead of passing it to the base control, and left-button clicks never reach base
' MouseClick handling.
Imports System.Windows.Forms

Namespace DateTimePickerEx
Public Class DateTimePickerEx
    Inherits DateTimePicker

    Private Flg As Boolean = False

    Protected Overrides Sub WndProc(ByRef m As Windows.Forms.Message)
        If Flg Then
            Flg = False
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            '処理
        Else
            MyBase.OnMouseClick(e)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
        End If
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnDropDown(eventargs As EventArgs)
        ' Base OnDropDown is skipped, so the DropDown event is not raised.
        Flg = True
    End Sub
End Class
End Namespace
