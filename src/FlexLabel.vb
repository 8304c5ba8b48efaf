' A read-only TextBox used as a label, with no tab stop, that paints a single-line border in
' BorderColor after each WM_PAINT while it lacks focus. The Enter and Leave handlers switch the
' border style, and TextChanged cuts the text to MaxLength counted in Shift_JIS bytes through
' MaxLengthOver.
Imports System.ComponentModel

Public Class FlexLabel
    Inherits TextBox

    Private Const WM_PAINT As Integer = &HF

    Private _BorderColor As Color = Color.RoyalBlue

    Public Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
            ' Invalidate leads to a WM_PAINT, so the border is redrawn in the new color.
            Invalidate()
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        With Me
            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle

            .BorderColor = Color.RoyalBlue

            .BackColor = SystemColors.Window

            .TabStop = False
            .ReadOnly = True
        End With
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base paint runs first, and the border is drawn on top of it afterwards.
        MyBase.WndProc(m)

        Select Case m.Msg
            Case WM_PAINT
                If (Me.Focused = False) Then
                    DrawRectangle()
                End If
            Case Else
        End Select
    End Sub

    Protected Overridable Sub DrawRectangle()
        Dim myPen As New Pen(_BorderColor)
        Dim myRec As Rectangle = ClientRectangle

        Try
            With Me
                If (.BorderStyle = Windows.Forms.BorderStyle.FixedSingle) Then
                    Using gr As Graphics = .CreateGraphics
                        ' The width and height are reduced by one so the right and bottom edges
                        ' stay inside the client area.
                        gr.DrawRectangle(myPen, myRec.X, myRec.Y, myRec.Width - 1, myRec.Height - 1)
                    End Using
                End If
            End With
        Finally
            If (myPen IsNot Nothing) Then
                myPen.Dispose()
            End If

        End Try
    End Sub

    Private Sub FlexLabel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        With Me
            If (.ReadOnly) Then
                ' Turning Enabled off and on again pulls the focus away, so a read-only box never
                ' stays focused.
                .Enabled = False
                .Enabled = True
            Else
                .BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            End If
        End With
    End Sub

    Private Sub FlexLabel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        With Me
            .Enabled = False

            .BorderStyle = Windows.Forms.BorderStyle.FixedSingle

            .Enabled = True
        End With
    End Sub

    Private Sub FlexLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Dim myIndex As Integer
        Dim myValue As String

        With Me
            myIndex = .SelectionStart
            myValue = .Text
            ' MaxLengthOver trims myValue and myIndex by reference. Setting Text raises
            ' TextChanged again, but that second pass is within the limit and changes nothing.
            If (MaxLengthOver(myIndex, myValue, .MaxLength) = True) Then
                .Text = myValue
                .SelectionStart = myIndex
            End If
        End With
    End Sub

End Class
