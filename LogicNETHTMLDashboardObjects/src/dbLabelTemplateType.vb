''' <summary>
''' Lists the label template choices, Auto plus four numbered templates, with default values 0
''' through 4.
''' </summary>
Public Enum dbLabelTemplateType
    Auto
    Template1
    Template2
    Template3
    Template4
End Enum
