Imports System

''' <summary>
''' This class store options for the find function.
''' </summary>
Public Class FindOptions
   ''' <summary>
   ''' All options start False: case-insensitive, substring match, searching down.
   ''' </summary>
   Private m_MatchCase As Boolean = False
   Private m_MatchWholeWord As Boolean = False
   Private m_SearchUp As Boolean = False

#Region "Porperty"

   ''' <summary>
   ''' The options are read-only, so they are fixed for an instance; build a new FindOptions to
   ''' change them.
   ''' </summary>
   Public ReadOnly Property MatchCase
      Get
         Return m_MatchCase
      End Get
   End Property

   Public ReadOnly Property MatchWholeWord
      Get
         Return m_MatchWholeWord
      End Get
   End Property

   Public ReadOnly Property SearchUp
      Get
         Return m_SearchUp
      End Get
   End Property
#End Region

   ''' <summary>
   ''' Constructor.
   ''' </summary>
   ''' <param name="MatchCase">if matching case</param>
   ''' <param name="MatchWholeWord">if machting whole word</param>
   ''' <param name="SearchUp">The searching direction</param>
   Public Sub New(ByVal MatchCase As Boolean, ByVal MatchWholeWord As Boolean, ByVal SearchUp As Boolean)
      m_MatchCase = MatchCase
      m_MatchWholeWord = MatchWholeWord
      m_SearchUp = SearchUp
   End Sub

End Class
