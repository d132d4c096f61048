' Stand-in for ExpTreeLib's system image list: two drawn icons (folder, file) in a small and a
' large image list instead of the shell's icons.
Namespace ExpTreeLib

    Public Class SystemImageListManager

        Private Shared ReadOnly SmallList As ImageList = MakeList(16)
        Private Shared ReadOnly LargeList As ImageList = MakeList(32)

        Public Shared Sub SetListViewImageList(ByVal listView As ListView, ByVal forLargeIcons As Boolean, ByVal forceLoad As Boolean)
            If forLargeIcons Then listView.LargeImageList = LargeList Else listView.SmallImageList = SmallList
        End Sub

        ''' <summary>0 for folders and disks, 1 for files.</summary>
        Public Shared Function GetIconIndex(ByVal item As CShItem, ByVal getOpenIcon As Boolean, ByVal getSelectedIcon As Boolean) As Integer
            ' getOpenIcon and getSelectedIcon are ignored, whereas ExpTreeLib returns the shell's
            ' icon for each item, in its open or selected form when asked.
            Return If(item.IsFolder, 0, 1)
        End Function

        Private Shared Function MakeList(ByVal size As Integer) As ImageList
            Dim list As New ImageList With {.ImageSize = New Size(size, size), .ColorDepth = ColorDepth.Depth32Bit}
            For Each folder In {True, False}
                Dim bmp As New Bitmap(size, size)
                Using g = Graphics.FromImage(bmp)
                    Dim u = size \ 8
                    If folder Then
                        g.FillRectangle(Brushes.Goldenrod, u, 2 * u, 3 * u, u)
                        g.FillRectangle(Brushes.Gold, u, 3 * u, 6 * u, 4 * u)
                        g.DrawRectangle(Pens.DarkGoldenrod, u, 3 * u, 6 * u, 4 * u)
                    Else
                        g.FillRectangle(Brushes.White, 2 * u, u, 4 * u, 6 * u)
                        g.DrawRectangle(Pens.Gray, 2 * u, u, 4 * u, 6 * u)
                    End If
                End Using
                list.Images.Add(bmp)
            Next
            Return list
        End Function

    End Class

End Namespace
