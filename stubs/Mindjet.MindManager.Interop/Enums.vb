' Stand-in for the host program's object model (not the real host): the enumerations the add-in
' names, with the members it uses.

Public Enum MmRange
    mmRangeAllTopics = 1
End Enum

Public Enum MmTaskPriority
    mmTaskPriorityNone = 0
    mmTaskPriority1 = 1
    mmTaskPriority2 = 2
    mmTaskPriority3 = 3
    mmTaskPriority4 = 4
    mmTaskPriority5 = 5
    mmTaskPriority6 = 6
    mmTaskPriority7 = 7
    mmTaskPriority8 = 8
    mmTaskPriority9 = 9
End Enum

Public Enum MmDurationUnit
    mmDurationUnitMinute = 0
    mmDurationUnitHour = 1
    mmDurationUnitDay = 2
    mmDurationUnitWeek = 3
    mmDurationUnitMonth = 4
End Enum

Public Enum MmZoomOption
    mmZoomOptionFitToMap = 1
    mmZoomOptionFit100Percent = 2
End Enum

Public Enum MmTopicFilterOption
    mmTopicFilterOptionShowSelectedTopic = 1
End Enum

Public Enum MmDocumentObjectType
    mmDocumentObjectTypeTopic = 1
End Enum

Public Enum MmEventTime
    mmEventTimeBefore = 1
    mmEventTimeAfter = 2
End Enum

Public Enum MmDataContainerType
    mmDataContainerTypeNone = 0
    mmDataContainerTypeCustomProperties = 1
End Enum

Public Enum MmStandardTopicShape
    mmStandardTopicShapeNone = 0
    mmStandardTopicShapeRoundedRectangle = 1
End Enum

Public Enum MmFloatingTopicShape
    mmFloatingTopicShapeNone = 0
End Enum

Public Enum MmCalloutTopicShape
    mmCalloutTopicShapeNone = 0
End Enum

Public Enum MmSubTopicsConnectionStyle
    mmSubTopicsConnectionStyleRoundedElbow = 1
End Enum
