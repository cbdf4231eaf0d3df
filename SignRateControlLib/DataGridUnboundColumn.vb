Option Strict On
Option Explicit On 

Imports System.Drawing

''' <summary>
''' A class that supplies a DataGridTableStyleColumn which is unbound
''' </summary>
''' <remarks></remarks>
Public Class DataGridUnboundColumn
  Inherits DataGridTextBoxColumn

  Private _columnNumber As Integer = -1
  ''' <summary>
  ''' Nothing means the cell copies another column's value; any other value, even empty, is drawn as
  ''' fixed text.
  ''' </summary>
  Private _text As String = Nothing
  Private _foreColor As Drawing.Color
  Private _readOnly As Boolean = False

  Public Sub New(ByVal text As String, ByVal foreColor As Color, Optional ByVal IsReadOnly As Boolean = False)
    MyBase.New()
    _readOnly = IsReadOnly
    _text = text
    _foreColor = foreColor
  End Sub

  Public Sub New(ByVal columnNumber As Integer, ByVal foreColor As Drawing.Color)
    MyBase.New()
    _columnNumber = columnNumber
    _foreColor = foreColor
  End Sub

  Public Sub New(ByVal text As String)
    Me.New(text, Color.Black)
  End Sub

  Public Sub New(ByVal columnNumber As Integer)
    Me.New(columnNumber, Color.Black)
  End Sub

  Protected Overloads Overrides Sub Edit( _
      ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, _
      ByVal instantText As String, ByVal cellIsVisible As Boolean)
    ' Override the default Edit functionality here so that nothing is done 
    ' when one tries to go into edit mode.
  End Sub

  Protected Overloads Overrides Sub Paint( _
      ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, _
      ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
    ' Clear the cell by filling the rectangle with the appropriate 
    ' background color 
    If _readOnly Then
      ' Shading follows the constructor flag, not the grid's backBrush.
      g.FillRectangle(New SolidBrush(SystemColors.ControlLight), bounds)
    Else
      g.FillRectangle(New SolidBrush(Color.White), bounds)
    End If
    ' This is the DataGrid itself 
    Dim grid As DataGrid = DataGridTableStyle.DataGrid
    Dim myText As String
    ' Figure out what text to draw 
    If _text Is Nothing Then
      ' Reads the same row's value from column _columnNumber; with fixed text this index stays -1
      ' and is never used.
      myText = grid(rowNum, _columnNumber).ToString()
    Else
      myText = _text
    End If
    Dim textSize As SizeF = g.MeasureString( _
        myText, grid.Font, bounds.Width, StringFormat.GenericTypographic)
    ' Centre horizontally, but never start left of the cell. Example: width 100 and text 60 give
    ' Left + 20.
    Dim left As Single = bounds.Left + _
        Math.Max(0, (bounds.Width - textSize.Width) / 2)
    Dim top As Single
    ' Text is drawn only when shorter than the cell; otherwise the cell shows just its background.
    If textSize.Height < bounds.Height Then
      top = bounds.Top + (bounds.Height - textSize.Height) / 2
      g.DrawString(myText, grid.Font, New SolidBrush(_foreColor), left, top)
    End If
  End Sub

End Class
