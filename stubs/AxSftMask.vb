' Stand-in for the AxSftMaskLib70 masked edit control (an ActiveX control, not to be had here): a
' TextBox that keeps its mask, lets only the characters the mask takes be typed, and reports its
' text with and without the mask's literal characters.
Imports System.ComponentModel

Namespace SftMaskLib70
    Public Enum SftMaskAlignConstants
        SftMaskAlignLeft = 0
        SftMaskAlignRight = 1
        SftMaskAlignCenter = 2
    End Enum
End Namespace

Namespace AxSftMaskLib70
    Public Class AxSftMask
        Inherits TextBox
        Implements ISupportInitialize

        ' Characters a mask uses for places to type into; any other mask character is a literal.
        Private Const cPLACEHOLDERS As String = "#9?A&C0123456789"

        Public Property Mask As String = ""
        Public Property OcxState As AxHost.State
        Public Property DataSource As Object

        Public ReadOnly Property TextDisplay As String
            Get
                Return Text
            End Get
        End Property

        Public ReadOnly Property TextDisplayNoLiterals As String
            Get
                Dim sResult As String = ""
                For Each c As Char In Text
                    If Mask.IndexOf(c) < 0 OrElse cPLACEHOLDERS.IndexOf(c) >= 0 Then sResult &= c
                Next
                Return sResult.Trim()
            End Get
        End Property

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(ByVal value As Integer)
                SelectionStart = Math.Max(0, Math.Min(value, TextLength))
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(ByVal value As Integer)
                SelectionLength = Math.Max(0, Math.Min(value, TextLength - SelectionStart))
            End Set
        End Property

        Public Property Alignment As SftMaskLib70.SftMaskAlignConstants
            Get
                Return CType(Array.IndexOf(New HorizontalAlignment() {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Center}, TextAlign), SftMaskLib70.SftMaskAlignConstants)
            End Get
            Set(ByVal value As SftMaskLib70.SftMaskAlignConstants)
                TextAlign = New HorizontalAlignment() {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Center}(value)
            End Set
        End Property

        ' A numeric mask ("$6.2", "$-6.2") takes digits, the point and, when it holds "-", a sign; a
        ' date or other picture mask takes digits and its own literals.
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Mask <> "" AndAlso Not Char.IsControl(e.KeyChar) Then
                Dim bOk As Boolean
                If Mask.StartsWith("$") Then
                    bOk = Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse (e.KeyChar = "-"c AndAlso Mask.Contains("-"))
                Else
                    bOk = Char.IsDigit(e.KeyChar) OrElse Mask.IndexOf(e.KeyChar) >= 0
                End If
                e.Handled = Not bOk
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
