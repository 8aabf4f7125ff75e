' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, not to be
' had here): the Format, ShowForm, GetItemString and PixelsToTwipsX helpers and the control arrays
' the upgraded forms use, written from their callers.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Named formats other than the eight handled here, such as Long Time or Yes/No, are not
    ''' recognised, unlike the VB6 Format. They fall to the checks below, where a style holding any
    ''' of the letters d, m, y, h, n or s is taken as a date pattern.
    ''' </summary>
    Public Module Support

        ''' <summary>Formats a value with a VB6 format string: a named format, a date pattern (m and mm
        ''' are months beside d and y, n is minutes) or a numeric pattern.</summary>
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            Dim sStyle As String = If(Style, "")
            Select Case sStyle.Trim().ToLowerInvariant()
                Case "" : Return CStr(Expression)
                Case "short date" : Return ToDate(Expression).ToString("d")
                Case "long date" : Return ToDate(Expression).ToString("D")
                Case "general date" : Return ToDate(Expression).ToString("G")
                Case "fixed" : Return ToNumber(Expression).ToString("0.00")
                Case "standard" : Return ToNumber(Expression).ToString("N2")
                Case "percent" : Return ToNumber(Expression).ToString("0.00%")
                Case "currency" : Return ToNumber(Expression).ToString("C")
            End Select
            If sStyle.IndexOfAny("dmyhnsDMYHNS".ToCharArray()) >= 0 AndAlso Not (TypeOf Expression Is Double OrElse TypeOf Expression Is Integer OrElse TypeOf Expression Is Decimal) Then
                Return ToDate(Expression).ToString(DatePattern(sStyle))
            End If
            Return ToNumber(Expression).ToString(sStyle)
        End Function

        Private Function ToDate(ByVal Expression As Object) As Date
            If TypeOf Expression Is Date Then Return CDate(Expression)
            If IsNumeric(Expression) Then Return Date.FromOADate(CDbl(Expression))
            Return CDate(Expression)
        End Function

        Private Function ToNumber(ByVal Expression As Object) As Double
            If TypeOf Expression Is Date Then Return CDate(Expression).ToOADate()
            Return CDbl(Expression)
        End Function

        ' Turns VB6 date letters into .NET ones: runs of m become M, n becomes m.
        Private Function DatePattern(ByVal sStyle As String) As String
            Dim sb As New StringBuilder()
            For Each c As Char In sStyle
                Select Case c
                    Case "m"c, "M"c : sb.Append("M"c)
                    Case "n"c, "N"c : sb.Append("m"c)
                    Case "D"c : sb.Append("d"c)
                    Case "Y"c : sb.Append("y"c)
                    Case "/"c, ":"c : sb.Append("\"c).Append(c)
                    Case Else : sb.Append(c)
                End Select
            Next
            If sb.Length = 1 Then sb.Insert(0, "%"c)
            Return sb.ToString()
        End Function

        ''' <summary>Shows a form; style 1 shows it modally, owned by ownerForm.</summary>
        Public Sub ShowForm(ByVal FormToShow As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = 1 Then
                FormToShow.ShowDialog(OwnerForm)
            Else
                FormToShow.Show(OwnerForm)
            End If
        End Sub

        Public Function GetItemString(ByVal ListControl As ListControl, ByVal Index As Integer) As String
            Dim oCombo As ComboBox = TryCast(ListControl, ComboBox)
            If oCombo IsNot Nothing Then Return oCombo.GetItemText(oCombo.Items(Index))
            Dim oList As ListBox = DirectCast(ListControl, ListBox)
            Return oList.GetItemText(oList.Items(Index))
        End Function

        ''' <summary>Screen pixels to twips at the 96 dots per inch a screen reports: 1440 / 96 = 15.</summary>
        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            ' The factor is fixed at 15, whereas the library's version divides 1440 by the
            ' screen's actual horizontal DPI, so at 120 DPI it gives 12 twips per pixel.
            Return X * 15
        End Function

    End Module

    ''' <summary>A VB6 control array: members registered by index, their Click and Leave events
    ''' raised by the array with the member as sender.</summary>
    Public Class BaseControlArray(Of T As Component)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly mItems As New Dictionary(Of Short, T)
        Public Event Click As EventHandler
        Public Event Leave As EventHandler

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return mItems(Index)
            End Get
        End Property

        ''' <summary>
        ''' Only Click and Leave are relayed for controls, and only Click for ToolStripItem members.
        ''' The library's control arrays also expose the members' other events through the array.
        ''' </summary>
        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            mItems(Index) = o
            Dim oControl As Control = TryCast(o, Control)
            If oControl IsNot Nothing Then
                AddHandler oControl.Click, AddressOf OnMemberClick
                AddHandler oControl.Leave, AddressOf OnMemberLeave
            Else
                AddHandler DirectCast(CObj(o), ToolStripItem).Click, AddressOf OnMemberClick
            End If
        End Sub

        Public Function GetIndex(ByVal o As Object) As Short
            For Each kv As KeyValuePair(Of Short, T) In mItems
                If kv.Value Is o Then Return kv.Key
            Next
            Return -1
        End Function

        Private Sub OnMemberClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Private Sub OnMemberLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

End Namespace
