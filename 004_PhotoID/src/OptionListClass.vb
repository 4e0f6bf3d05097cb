Imports System.ComponentModel
Imports System.Drawing.Printing

Class OptionListClass
  ''' <summary>
  ''' Both arrays start with one empty slot. OptionFieldArray is not filled in this class.
  ''' </summary>
  Friend Shared OptionStringArray(0) As String
  Friend Shared OptionFieldArray(0) As String

#Region "Printer"
  ''' <summary>
  ''' This must run before the printer drop-down opens, since the converter only reads the shared
  ''' array. ReDim without Preserve drops the old list. ReDim(n) makes n + 1 slots, so 3 printers
  ''' fill indices 0 to 2 and index 3 stays Nothing.
  ''' </summary>
  Friend Shared Sub GetPrinterList()

    ' Get count of local printers
    Dim iPrinter As Integer = PrinterSettings.InstalledPrinters.Count
    ' Resize array
    ReDim OptionStringArray(iPrinter)

    ' Loop through printer collection adding printers to list
    ' All the oportuniy to add single or multiple empty rows
    Dim iPrtr As Integer = 0
    For Each sName As Object In PrinterSettings.InstalledPrinters
      ' Assign printer name to string array
      OptionStringArray(iPrtr) = CStr(sName)
      ' Increment array element
      iPrtr += 1
    Next
  End Sub
#End Region

End Class

''' <summary>
''' This class creates a standard values collection of printers and/or fields.
''' </summary>
''' <remarks>
''' </remarks>
Public Class OptionConverter
  Inherits StringConverter

  Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Returning True makes the grid offer a fixed list instead of a free text box.
  ''' </summary>
  Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
    Return True
  End Function

  Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
    '' Look at which property is being given a list.
    If context.PropertyDescriptor.Name = "IDPrinter" Then
      '' Return a new StandardValuesCollection based on the printer array
      Return New StandardValuesCollection(OptionListClass.OptionStringArray)
    Else
      '' Return a new StandardValuesCollection based on the field array
      Return New StandardValuesCollection(OptionListClass.OptionFieldArray)
    End If
  End Function

End Class
