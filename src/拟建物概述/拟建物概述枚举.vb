Namespace 拟建物概述
    ''' <summary>
    ''' 勘察等级枚举
    ''' </summary>
    Public Enum enum勘察等级
        甲级
        乙级
        丙级
    End Enum

    ''' <summary>
    ''' 勘察阶段枚举
    ''' </summary>
    Public Enum enum勘察阶段
        初步勘察阶段
        详细勘察阶段
    End Enum


    ''' <summary>
    ''' 地基等级枚举
    ''' </summary>
    Public Enum enum地基等级
        一级地基
        二级地基
        三级地基
    End Enum

    ''' <summary>
    ''' 场地等级枚举
    ''' </summary>
    Public Enum enum场地等级
        一级场地
        二级场地
        三级场地
    End Enum

    ''' <summary>
    ''' 工程重要性等级枚举
    ''' </summary>
    Public Enum enum工程重要性等级
        一级工程
        二级工程
        三级工程
    End Enum

    ''' <summary>
    ''' 拟建构筑物类型枚举
    ''' </summary>
    Public Enum enum拟建物类型
        房建
        道路
        桥梁
        涵洞
        隧道
        地下管线
        支挡结构
    End Enum

    ''' <summary>
    ''' 桥梁等级枚举
    ''' </summary>
    Public Enum enum桥梁等级
        特大桥
        大桥
        中桥
        小桥
    End Enum

    ''' <summary>
    ''' 路基形式枚举
    ''' </summary>
    Public Enum enum路基形式
        挖方路基
        一般路基
        填方路基
        半挖半填斜坡路基
        路堤墙或路肩墙路基
    End Enum

    ''' <summary>
    ''' 道路等级枚举
    ''' </summary>
    Public Enum enum道路等级
        城市快速路
        城市主干道
        城市次干道
        城市支路
        高速公路
        一级公路
        二级公路
        三级公路
        四级公路
        五级公路
    End Enum

    ''' <summary>
    ''' 道路荷载等级枚举
    ''' </summary>
    Public Enum enum道路荷载等级
        城A
        城B
    End Enum

    ''' <summary>
    ''' 非桩基础形式
    ''' </summary>
    Public Enum enum非桩基础型式
        柱下独立扩展基础
        墙下条形扩展基础
        筏板基础
        箱型基础
    End Enum

End Namespace
