' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the Visual Basic 6 compatibility library): GetItemData and
' SetItemData, the VB6 ItemData of a ComboBox item, and Format, which formats as Strings.Format does.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6

    <Microsoft.VisualBasic.HideModuleName()>
    Public Module VB6
        ' Per ComboBox: index -> (the item it was set for, its data). Data set for an item that has since been
        ' replaced at that index (the list cleared and refilled) no longer counts.
        Private ReadOnly data As New ConditionalWeakTable(Of ComboBox, Dictionary(Of Integer, KeyValuePair(Of Object, Integer)))

        Public Function GetItemData(ByVal cb As ComboBox, ByVal Index As Integer) As Integer
            CheckIndex(cb, Index)
            Dim d As KeyValuePair(Of Object, Integer) = Nothing
            If data.GetOrCreateValue(cb).TryGetValue(Index, d) AndAlso Object.Equals(d.Key, cb.Items(Index)) Then Return d.Value
            Return 0
        End Function

        Public Sub SetItemData(ByVal cb As ComboBox, ByVal Index As Integer, ByVal ItemData As Integer)
            CheckIndex(cb, Index)
            data.GetOrCreateValue(cb)(Index) = New KeyValuePair(Of Object, Integer)(cb.Items(Index), ItemData)
        End Sub

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function

        Private Sub CheckIndex(ByVal cb As ComboBox, ByVal Index As Integer)
            If Index < 0 OrElse Index >= cb.Items.Count Then Throw New ArgumentOutOfRangeException("Index")
        End Sub
    End Module

End Namespace
