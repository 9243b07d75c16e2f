' Declares plain data types: a four-field options structure and a two-value index enum.
Namespace MyStructures
  Public Structure WizardOptions
    ''' <summary>
    ''' Fields declared with Dim inside a Structure are Public.
    ''' </summary>
    Dim ActivityName As String
    Dim ShowWordBank As Integer
    Dim WorksheetTitle As String
    Dim DataFilePath As String
  End Structure

End Namespace

Public Enum IndexTypeEnum
  DataSourceIndex = 0
  GroupIndex = 1
End Enum
