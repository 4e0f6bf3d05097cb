' Holds the card's layout settings for a property grid: back printing, printer orientation,
' magnetic track text, target printer and database settings. Each setter stores its value and then
' raises ValueChanged with a category tag, so a handler already sees the new value. Several
' properties share one tag, so the tag names the group that changed, not the property. The printer
' property takes its drop-down from OptionConverter.
Imports System.ComponentModel

Public Class clsLayout
  ''' <summary>
  ''' The argument is one of Back, PrinterOrientation, Magnetic, Printer or Database, and handlers
  ''' compare these literal strings.
  ''' </summary>
  Event ValueChanged(ByVal PropChange As String)

#Region "Private Variables"
#Region "Layer Properties"
  '' Internal name for layer
  Private _Type As String = "Layout Properties"
  '' Print back of card flag
  Private _back As Boolean = False
  '' Orientation flag from printer settings
  Private _psOrientation As Boolean = False
#End Region

#Region "Printer"
  '' Magnetic strip text
  Private _MagTrack1 As String = ""
  Private _MagTrack2 As String = ""
  Private _MagTrack3 As String = ""
#End Region

#Region "Printer"
  Private _printer As String = ""
#End Region

#Region "Database"
  '' Database connection string
  Private _dbConnection As String = ""
  '' Database mode
  Private _dbMode As String = "None"
  '' Database relation
  Private _dbRelation As String = ""
#End Region
#End Region

#Region "Layer Properties"
  ''' <summary>
  ''' The grid shows this greyed out; it returns the fixed label in _Type and has no setter.
  ''' </summary>
  <ComponentModel.Category("(Type)"), ComponentModel.Description("Layer Type"), _
  ComponentModel.[ReadOnly](True)> _
  Public ReadOnly Property LayerType() As String
    Get
      Return _Type
    End Get
  End Property

  <ComponentModel.Category("Design"), ComponentModel.Description("Print the back of card?")> _
  Public Property Back() As Boolean
    Get
      Return _back
    End Get
    Set(ByVal value As Boolean)
      _back = value
      RaiseEvent ValueChanged("Back")
    End Set
  End Property

  <Category("Design"), ComponentModel.Description("Use printer setting orientation")> _
  Public Property PSOrientation() As Boolean
    Get
      Return _psOrientation
    End Get
    Set(ByVal value As Boolean)
      _psOrientation = value
      ' The tag is PrinterOrientation, not the property name PSOrientation.
      RaiseEvent ValueChanged("PrinterOrientation")
    End Set
  End Property
#End Region

#Region "Printer"
  <ComponentModel.Description("Text for magnetic strip."), _
  ComponentModel.Category("Design"), ComponentModel.Browsable(False)> _
  Public Property MagTrack1() As String
    Get
      Return _MagTrack1
    End Get
    Set(ByVal value As String)
      _MagTrack1 = value
      ' All three track setters raise Magnetic, so the event alone cannot say which track changed.
      RaiseEvent ValueChanged("Magnetic")
    End Set
  End Property

  <ComponentModel.Description("Text for magnetic strip."), _
  ComponentModel.Category("Design"), ComponentModel.Browsable(False)> _
  Public Property MagTrack2() As String
    Get
      Return _MagTrack2
    End Get
    Set(ByVal value As String)
      _MagTrack2 = value
      RaiseEvent ValueChanged("Magnetic")
    End Set
  End Property

  <ComponentModel.Description("Text for magnetic strip."), _
  ComponentModel.Category("Design"), ComponentModel.Browsable(False)> _
  Public Property MagTrack3() As String
    Get
      Return _MagTrack3
    End Get
    Set(ByVal value As String)
      _MagTrack3 = value
      RaiseEvent ValueChanged("Magnetic")
    End Set
  End Property
#End Region

#Region "Printer"
  ''' <summary>
  ''' OptionConverter serves the printer list only when the property name is exactly IDPrinter, and
  ''' the field list otherwise, so renaming this property swaps its drop-down. The list is exclusive
  ''' and reads OptionListClass.OptionStringArray, which holds printer names only after
  ''' GetPrinterList has run.
  ''' </summary>
  <ComponentModel.Category("Design"), _
  ComponentModel.Description("Select a Printer"), _
  TypeConverter(GetType(OptionConverter))> _
  Public Property IDPrinter() As String
    Get
      Return _printer
    End Get
    Set(ByVal value As String)
      _printer = value
      RaiseEvent ValueChanged("Printer")
    End Set
  End Property
#End Region

#Region "DataSource"
  <ComponentModel.Description("DB Connection"), Browsable(False), Category("Design")> _
  Public Property DBConnection() As String
    Get
      Return _dbConnection
    End Get
    Set(ByVal value As String)
      _dbConnection = value
      ' Connection, mode and relation all raise Database, so a handler rereads all three.
      RaiseEvent ValueChanged("Database")
    End Set
  End Property

  <ComponentModel.Description("DB Mode"), Browsable(False), Category("Design")> _
  Public Property DBMode() As String
    Get
      Return _dbMode
    End Get
    Set(ByVal value As String)
      _dbMode = value
      RaiseEvent ValueChanged("Database")
    End Set
  End Property

  <ComponentModel.Description("DB Relation"), Browsable(False), Category("Design")> _
  Public Property DBRelation() As String
    Get
      Return _dbRelation
    End Get
    Set(ByVal value As String)
      _dbRelation = value
      RaiseEvent ValueChanged("Database")
    End Set
  End Property
#End Region
End Class
