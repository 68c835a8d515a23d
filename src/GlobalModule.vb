''' <summary>
''' Holds program-wide shared state: item and student-style record lists with their current entries,
''' input, run and output format records, the resize helper and zoom factors, the active form, and
''' scratch values for temporary calculations.
''' </summary>
Module GlobalModule
    Public items As List(Of ClassData.itemStruct)
    Public item As ClassData.itemStruct
    Public studs As List(Of ClassData.studStruct)
    Public stud As ClassData.studStruct

    Public inputFormat As ClassData.inputFormatStruct
    Public runFormat As ClassData.runFormatStruct

    Public outputFormat As New ClassData.outputFormatStruct
    Public output As ClassData.outputStruct

    Public reSizeObject As ClassReSize
    ''' <summary>
    ''' Both zoom factors start equal at 1.0.
    ''' </summary>
    Public currentZoomSize As Single = 1.0
    Public previousZoomSize As Single = 1.0

    Public currentForm As Form
    Public originalSizesLoaded As Boolean

    '** general purpose, will save what ever directed here for manipulation
    ' temporarily
    Public temSingle As Single
    Public temInteger As Integer
    Public criteriaScores() As Single

End Module
