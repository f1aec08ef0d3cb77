' Enums and value types for foundation design and settlement checks. They cover foundation shape,
' design or check mode, the soil class for bearing capacity correction, the layers for weighted
' unit weight, and the settlement verdict.
Namespace 岩土工程评价.建筑物基础设计和沉降计算
    Public Enum enumFD基础设计基础形式
        矩形独立基础
        圆形独立基础
        条形基础
    End Enum

    Public Enum enumFD基础设计模式
        设计模式
        验算模式
    End Enum

    Public Enum enum承载力修正土类型
        淤泥和淤泥质土
        人工填土和e或IL大于等于0_85的粘性土
        含水比大于0_8的红黏土
        含水比小于等于0_8的红黏土
        压实系数大于0_95及粘粒含量大于等于百分之10的大面积压实粉土
        最大干密度大于2_1吨每立方米的大面积压实级配砂石
        粘粒含量大于等于百分之10的粉土
        粘粒含量小于百分之10的粉土
        e及IL均小于0_85的粘性土
        湿度为很湿或饱和且密实度为稍密以外的粉砂和细砂
        中砂粗砂砾砂碎石土
    End Enum

    ''' <summary>
    ''' Binds a soil class to its width and depth correction factors and its unit weight; filling
    ''' these per class is left to callers.
    ''' </summary>
    Public Structure stru地基土承载力修正
        Dim 土类别 As enum承载力修正土类型
        Dim 宽度修正系数 As Double
        Dim 深度修正系数 As Double
        Dim 土重度 As Double
    End Structure

    ''' <summary>
    ''' 基础设计计算修正土加权重度的地层土层的信息结构
    ''' </summary>
    Public Structure stru基础设计土加权重度计算层
        ''' <summary>
        ''' 层厚 is stored alongside the two elevations rather than derived from them, so whoever
        ''' fills the layer keeps them consistent. For example, top 10.5 and bottom 8.0 give 2.5.
        ''' </summary>
        Dim 层顶标高 As Double
        Dim 层底标高 As Double
        Dim 层厚 As Double

        Dim 重度 As Double

    End Structure

    ''' <summary>
    ''' 区间结构 有些区间是指数，当指数在变量1的下限和上限区间内，变量二的取值是0.2，如果不在变量1的上下限区间内，则变量2的取值在变量2的下限和上限区间内插值求取。
    ''' </summary>
    Public Structure stru数据区间取值
        Dim var变量1下限 As Double
        Dim var变量1上限 As Double
        Dim var变量2取值 As Double
        Dim var取值下限 As Double
        Dim var取值上限 As Double

    End Structure


    Public Enum enumFD基础设计基础埋深计算方式
        按室外地坪标高
        按地下室室内地坪标高
    End Enum

    Public Enum enumFD沉降计算地基土类型
        土层地基
        土岩地基
    End Enum

    ''' <summary>
    ''' An unset field holds 0, which is 勘察深度满足沉降计算要求.
    ''' </summary>
    Public Enum enumFD沉降计算结论
        勘察深度满足沉降计算要求
        勘察深度不满足沉降计算要求
    End Enum

End Namespace
