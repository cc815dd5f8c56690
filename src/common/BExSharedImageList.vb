Imports System.IO

Namespace Global.com.sap.bi.et.common

   ''' <summary>
   ''' The program's one list of small images. The fixed indexes the windows use hold blank
   ''' placeholders; pictures loaded from files are added after them.
   ''' </summary>
   Public Class BExSharedImageList

      ''' <summary>The highest fixed index the windows use.</summary>
      Private Const cHighestFixedIndex As Integer = 460

      Private Shared mSmallImageList As ImageList
      Private Shared ReadOnly mLoaded As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

      Public Shared ReadOnly Property SmallImageList() As ImageList
         Get
            If mSmallImageList Is Nothing Then
               mSmallImageList = New ImageList With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
               ' The list keeps the images it is given (Mono draws from them later), so none is disposed.
               Dim lBlank As New Bitmap(16, 16)
               For i As Integer = 0 To cHighestFixedIndex
                  mSmallImageList.Images.Add(lBlank)
               Next
            End If
            Return mSmallImageList
         End Get
      End Property

      ''' <summary>The index of the picture in a file (a data file name of the program or a path), loaded at its first use; the blank first index when there is no such file.</summary>
      Public Shared Function ImageListIndexOrLoadFromFile(ByVal iFileName As String) As Integer
         Dim lFile As String = BExFileServices.ResolveFilename(iFileName)
         Dim lIndex As Integer
         If Not File.Exists(lFile) Then Return 0
         If Not mLoaded.TryGetValue(lFile, lIndex) Then
            Using lStream As FileStream = File.OpenRead(lFile), lImage As Image = Image.FromStream(lStream)
               SmallImageList.Images.Add(New Bitmap(lImage))
            End Using
            lIndex = SmallImageList.Images.Count - 1
            mLoaded(lFile) = lIndex
         End If
         Return lIndex
      End Function

      Public Shared Function Image2Icon(ByVal iImage As Image) As Icon
         Using lBitmap As New Bitmap(iImage)
            Return Icon.FromHandle(lBitmap.GetHicon())
         End Using
      End Function

   End Class

End Namespace
