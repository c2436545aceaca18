Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' This  class contains information for a find result with its cell and style.
''' </summary>
Public Class FindReplaceCellItem
   ''' <summary>
   ''' Hold the cell's own style colours from before highlighting, so ResetColor can put them back.
   ''' </summary>
   Private m_originalSelectionBackColor As Color
   Private m_originalBackColor As Color

#Region "Porperty"

   Public Property Cell As DataGridViewCell = Nothing

   Public Property OriginalSelectionBackColor As Color
      Get
         Return m_originalSelectionBackColor
      End Get
      Set(ByVal value As Color)
         m_originalSelectionBackColor = value
      End Set
   End Property

   Public Property OriginalBackColor As Color
      Get
         Return m_originalBackColor
      End Get
      Set(ByVal value As Color)
         m_originalBackColor = value
      End Set
   End Property

#End Region

#Region "Method"

   ''' <summary>
   ''' Reset the color of the found cell
   ''' </summary>
   Public Sub ResetColor()
      ' Cell must be set first. Only the cell's own Style is written back, not any row or column
      ' style.
      Cell.Style.BackColor = OriginalBackColor
      Cell.Style.SelectionBackColor = OriginalSelectionBackColor
   End Sub
#End Region
End Class
