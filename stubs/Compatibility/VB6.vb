' Stand-in for Microsoft.VisualBasic.Compatibility.VB6, which this machine does not have: only the
' members that the program calls, written from what its callers need.
Imports System.Runtime.CompilerServices

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ' The number kept with each list item, found by the item itself, so that it follows the
        ' item when others are inserted or removed.
        Private ReadOnly mItemData As New ConditionalWeakTable(Of ListBox, List(Of KeyValuePair(Of Object, Integer)))

        Private Function ItemDataOf(ByVal lst As ListBox) As List(Of KeyValuePair(Of Object, Integer))
            Return mItemData.GetValue(lst, Function(l) New List(Of KeyValuePair(Of Object, Integer)))
        End Function

        Public Sub SetItemData(ByVal lst As ListBox, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim objItem As Object = lst.Items(Index)
            Dim arData = ItemDataOf(lst)
            arData.RemoveAll(Function(p) Not lst.Items.Contains(p.Key) OrElse p.Key Is objItem)
            arData.Add(New KeyValuePair(Of Object, Integer)(objItem, ItemData))
        End Sub

        Public Function GetItemData(ByVal lst As ListBox, ByVal Index As Integer) As Integer
            Dim objItem As Object = lst.Items(Index)
            For Each p In ItemDataOf(lst)
                If p.Key Is objItem Then Return p.Value
            Next
            Return 0
        End Function

        Public Function GetItemString(ByVal lst As ListBox, ByVal Index As Integer) As String
            Return lst.GetItemText(lst.Items(Index))
        End Function

        Private Function ScreenDpi(ByVal blnX As Boolean) As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return If(blnX, g.DpiX, g.DpiY)
            End Using
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X * ScreenDpi(True) / 1440
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y * ScreenDpi(False) / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * 1440 / ScreenDpi(True)
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * 1440 / ScreenDpi(False)
        End Function
    End Module

    ''' <summary>A string of fixed length, as VB6's String * n: starts as n NUL characters; a value set is cut or padded with spaces to n.</summary>
    Public Class FixedLengthString
        Private ReadOnly mLength As Integer
        Private mValue As String

        Public Sub New(ByVal MaxChars As Integer)
            mLength = MaxChars
            mValue = New String(ChrW(0), MaxChars)
        End Sub

        Public Property Value As String
            Get
                Return mValue
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mValue = If(value.Length >= mLength, value.Substring(0, mLength), value.PadRight(mLength))
            End Set
        End Property
    End Class

End Namespace
