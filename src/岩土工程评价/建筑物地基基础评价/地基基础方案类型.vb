' Enums for recommended versus compared foundation schemes, and for four suggested ground
' treatment types.
Namespace 岩土工程评价.建筑物地基基础评价

    ''' <summary>
    ''' 地基基础方案类型
    ''' </summary>
    Public Enum enum地基基础方案类型
        推荐方案
        比较方案
    End Enum

    Public Enum enum地基建议方案类型
        天然地基
        换填处理地基
        复合地基
        预压处理地基
    End Enum
End Namespace
