''' <summary>
''' Holds only record types, so outside code names them through it, for example
''' ClassData.itemStruct.
''' </summary>
Public Class ClassData


    ''' <summary>
    ''' One record per student. Although the name ends in Struct this is a Class, so assigning it to
    ''' another variable shares one instance instead of copying it. Its unsized arrays stay Nothing
    ''' until ReDim gives them a length.
    ''' </summary>
    Public Class studStruct
        Public stId As String 'student id
        Public rawAnswers() As String 'raw answers  and proposed Answers,Limit optAns to
        Public rawScores() As Single 'item raw scores 1D output
        Public rawScoresUnweight() As Single 'item raw scores 1D output
        Public percentageScores() As Single 'item percent scores 1D  output
        Public itemPercentScores() As Single 'item percent scores 1D  output
        Public rawTotalScore As Single 'total raw weighted scores and total unweighted rawScores
        Public rawTotalScoreUnweight As Single 'total unweighted rawScores and total unweighted rawScores
        Public rawTotalScoreUnweightCon As Single 'total unweighted rawScores and total unweighted rawScores
        Public rawTotalScoreUnweightDis As Single 'total unweighted rawScores and total unweighted rawScores
        Public percentTotalScore As Single 'total percent scores for student
        Public criterionScore As Single 'criterionScore score
        Public rank As Integer
        Public bFinalScore As Single 'final score used for ranking
        Public aFinalScore As Single 'final score used for ranking with random score

    End Class

    ''' <summary>
    ''' One record per exam question; also a Class, so a change made through any variable holding it
    ''' is seen by every other holder.
    ''' </summary>
    Public Class itemStruct
        Public itemID As Long 'item id
        Public fullRawScore As Single
        Public weight As Single 'item weight
        Public correctAnswer As String 'Correct Option,Limit optAns to
        Public answerIndex As Integer
        Public maxChoice As Integer 'Actual maximum alternative
        ''' <summary>
        ''' changeSelected shows the question checked only when this is exactly 1 and writes back
        ''' only 1 or 0, so any other value becomes 0 once that form is confirmed.
        ''' </summary>
        Public onFlag As Integer 'Include/Exclude Item switch
        Public itemType As Integer 'Item format,from 0-3 (four types)
        Public fullPercentScore As Single 'item full percent score
        Public difLev As Integer 'item difficulty level
        Public disInd As Integer 'item discrimination index
        Public biserial As Single 'biserial with total score
        Public ptBiserial As Single 'point-biserial with total score
        Public biserialc As Single
        Public ptBiserialc As Single 'point-biserial with total score
        Public ptBiserialCrit As Single 'point-biserial with total score
        Public correlation As Single
        Public correlationc As Single
        Public correlationCrit As Single
        Public mean As Single 'Mean score of the overall for realised in the item

        'Item analysis for full range of testScores,High,Middle and Low Groups

        Public quintileUppers() As Single 'criterion score Intervals
        ''' <summary>
        ''' Like every unsized array in these records this is Nothing until allocated; reading
        ''' Length first throws NullReferenceException.
        ''' </summary>
        Public quintileOnFlags() As Integer
        Public testScoreMean() As Single 'For the Full Test Score Group
        Public groupTestScoreMean() As Single 'For the High,Middle and Low Groups
        Public groupUpperBounds() As Single 'criterion score Intervals
        Public groupOnFlags() As Integer 'criterion on/off values
        Public quintDifs() As Single 'final difference between mean percent scores of highBounds and lowBounds
        Public pass As Single 'final pass percent
        Public numNA As Integer 'number not attempted
        Public rtfString As String 'stores output sdropString for each item
        Public idbString As String
        Public iri As Single 'item reliability
        Public sd As Single 'item standard deviation
    End Class

    ''' <summary>
    ''' Layout of the answer file and the question counts the analysis works from.
    ''' </summary>
    Public Class inputFormatStruct 'structure stores total number of items for filealong with the number active for analysis
        Public cWidth As Integer 'specifies cWidths of columns for identification of student attributes
        Public dWidth As Integer 'specifies widths of columns for dealing with item answers input file
        Public delimiter As Integer 'specifies delimiter for the identification of student attributes
        Public transformation As Integer 'specifies the transformation of scores to grades,Percentage, ,Stanines,zScores
        Public maxOption As Integer 'number of options for the inputFormat of assessment data
        Public dPlace As Integer 'number of decimal places for the output represetation of floating numbers
        Public numDisItems As Integer 'discrete number of items
        Public numConItems As Integer 'continuous number of items
        Public nItems As Integer 'number of items
        ''' <summary>
        ''' changeSelected never confirms a selection with fewer than two questions switched on.
        ''' </summary>
        Public nItemsOn As Integer 'actual number of items for analysis Active items
        Public nDisItemsOn As Integer 'actual number of discrete Items for analysis Active items
        Public nConItemsOn As Integer 'actual number of contiuousitems for analysis Active items
        Public weightsOn As Boolean 'indicates presence of Item weight for analysis
        Public iDsOn As Boolean 'indicates presence of item ID for analysis
        Public criterionScore As Boolean 'indicates whether total score is present in assessment data
        Public numStudents As Integer 'number of students
        Public dataType As Integer 'exam's dataType,either cdf(1) or idf(0) state                                      
        Public identiferLength As Integer
        ''' <summary>
        ''' Declared Short, so it cannot exceed 32767; the same bound holds for expectedArraySize.
        ''' </summary>
        Public expectedLength As Short 'number of answer char required plus student identifier datas
        Public expectedArraySize As Short 'number of baeRecords in the file as appeared in files
        Public fileStem As String 'specifies name of space delimited input file format file for the strdata state 
        Public inputDirectory As String 'specifies directory for input file for SPSS aswell as idf and cdf
        Public answers() As String 'stores the option string,e.g. "answers"
        Public answerString As String 'Stores main response string,coded from spss
        Public iDString As String 'contains itemID
        Public wtString As String 'item weight string
        Public examName As String 'exam identification
        Public ignoreString As String 'lists the unnecessary variable names hence to be ignored
        Public formatString As String 'Specified default studentData attributes(Firstname$, Lastname$ and score$)
        Public inputScoresRead As Boolean 'variable used to check weather scores have been inputed
    End Class
    ''' <summary>
    ''' Whole test statistics; the four fields that set 0 explicitly would start at 0 anyway, as
    ''' Single defaults to 0.
    ''' </summary>
    Public Class outputFormatStruct 'generates all entire finalVariance structure that contains general analysis,item analysis and Recommendation
        'variables
        Public classAverage As Single 'class average over the full range of testScores
        Public mean As Single 'testScores mean score
        Public variance As Single 'test variance
        Public sDeviation As Single 'test standard deviation
        Public reliability As Single 'test reliability
        Public rawMean As Single 'testScores mean score
        Public rawMeanUnweight As Single 'testScores mean score
        Public rawMeanUnweightDis As Single 'testScores mean score
        Public rawMeanUnweightCon As Single 'testScores mean score
        Public rawVariance As Single 'test variance
        Public rawVarianceUnweight As Single 'test variance
        Public rawVarianceUnweightCon As Single 'test variance
        Public rawVarianceUnweightDis As Single 'test variance
        Public rawSD As Single 'test standard deviation
        Public rawSDUnweight As Single 'test standard deviation
        Public rawSDUnweightDis As Single 'test standard deviation
        Public rawSDUnweightCon As Single 'test standard deviation
        Public rawKr20 As Single 'test reliability
        Public kr20 As Single 'test reliability
        Public sErrorKR As Single 'test standard error of measurement
        Public sErrorKRPercent As Single = 0 'test standard error of measurement
        Public alpha As Single = 0 'test cronbach alpha
        Public sErrorAlpha As Single = 0 'test standard error of measurement
        Public sErrorAlphaPercent As Single = 0 'test standard error of measurement of cronbach alpha
    End Class
    ''' <summary>
    ''' Result tables for one run. The (,) fields are two-dimensional and stay Nothing until ReDim
    ''' sets both bounds.
    ''' </summary>
    Public Class outputStruct
        'variables that stores array and integers 
        'A)Item analysis variables for the full range of testScores, Groupings and independent Tiers. 
        '  1-5 Upper Limit for full-range,high-,moderate-,low-,normal range,below Median range.
        '  2-Starts with 2D array for full range, high-, moderate-, low-, normal range, below Median etc
        '  3-Starts with 1D array for Groupings and independent Tiers etc
        '  4-For full range, high-, moderate-, low-, normal range, below Median etc
        '  5-For Groupings and independent Tiers etc with ends as integers

        Public quintiles(,) As Single 'criterion score Intervals
        Public quintileFreqs() As Integer 'criterion score Interval's starting points
        Public topQuintiles(,) As Single
        Public middleQuintiles(,) As Single
        Public bottomQuintiles(,) As Single
        Public testQuintiles(,) As Single

        Public topTierNA() As Integer 'Not attempted in upper tier
        Public middleTierNA() As Integer
        Public bottomTierNA() As Integer

        Public groups(,) As Single 'criterion score Interval's starting points
        Public topTGroups(,) As Single
        Public middleTGroups(,) As Single
        Public bottomTGroups(,) As Single
        Public testGroups(,) As Single

        'relevant initialised variables for the various data fuctions
        Public tStart As Integer
        Public tEnd As Integer
        Public mstart As Integer
        Public mEnd As Integer
        Public bStart As Integer
        Public bEnd As Integer

        Public difLevs() As Single
        Public totalAnswerStat(,) As Integer
        Public tierAnswerStat(,) As Integer

        Public studRanks() As Integer

        'B all other genarated variable
        Public dpString As String 'stores output sdropString for each item
        Public dpStringINDB As String 'stores output sdropString for each item
        Public topTemIntegers() As Integer
        Public f1s() As Integer

        Public seString As String

        Public zelt As Double

        Public topInteger As Integer
        Public bottomInteger As Integer
        Public rawWeightedTotal As Single

    End Class
    ''' <summary>
    ''' Run options. The defaults given here apply to every New instance; fields without one start
    ''' at 0 or False, so unequal mode is off unless set.
    ''' </summary>
    Public Class runFormatStruct
        Public unequal As Boolean 'Flag to indicate mode of calculation,equal/unequal
        Public numUnequalGroup As Integer 'NUmber of unequal Groups
        Public unequalPortions() As Single 'Portions of unequal Groups
        Public analysisType As Integer 'Indicates type of criterionGroups,Grade/Numeric
        Public unequalMode As Integer 'Indicates unequal Groups mode of calculation,Percentile/Freq
        Public tierPercent As Single = 27 'percent for tier item analysis
        Public includeBiser As Short 'Turn on biserials computation;default
        Public includeExplain As Short 'Turn on explaination
        ''' <summary>
        ''' New String(2) has bounds 0 to 2, giving three slots; each starts as Nothing.
        ''' </summary>
        Public criteria() As String = New String(2) {} 'The three most suitable grading Criteria's 
        Public quintiles As Integer = 5 'percent for quintiles  item analysis
        ''' <summary>
        ''' New Single(1) gives two slots, indices 0 and 1, both 0 until set; the next three limit
        ''' arrays are sized the same way.
        ''' </summary>
        Public difLevelLimits() As Single = New Single(1) {} 'difficulty level limits
        Public disIndexLimits() As Single = New Single(1) {} 'discriminationIndex limits
        Public correlationLimits() As Single = New Single(1) {} 'correlation limits
        Public reliability() As Single = New Single(1) {} 'reliabilityRects limits
        Public reliabilityCont() As Single = New Single(1) {} 'reliabilityRects limits
        ''' <summary>
        ''' magnifier and actualMagnifier both start at 10, so they agree until one of them is
        ''' changed.
        ''' </summary>
        Public magnifier As Single = 10 'magnifier limits
        Public minWt As Single = 1 'magnifierWeight limits
        Public actualMagnifier As Single = 10 'actual magnifier limits
    End Class
End Class
