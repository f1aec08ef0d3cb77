' Types for judging the corrosivity of water and soil. stru腐蚀性判别区间 ties a chemical indicator's
' value range to a grade for one classification type and evaluation item. stru腐蚀性判定结果 holds the
' grade found for one indicator value.
Namespace 岩土工程评价.水土腐蚀性评价
    Public Structure stru腐蚀性判别区间
        '判别类型、腐蚀等级、化学指标、右边区间、右边包不包含此端点、左边区间、左边包不包含此端点、包含此化学指标的评价项目内容
        Dim UpLimit As Double
        Dim Lolimit As Double
        Dim 腐蚀等级 As enum腐蚀性等级
        Dim 判别类型 As enum腐蚀性判别类型
        Dim 化学指标名称 As String

        Dim 评价项目内容 As enum腐蚀性评价内容
    End Structure

    ''' <summary>
    ''' 无结论 has value 0, so a new stru腐蚀性判别区间 or stru腐蚀性判定结果 holds this grade until another is
    ''' assigned.
    ''' </summary>
    Public Enum enum腐蚀性等级
        无结论
        微
        弱
        中
        强
    End Enum
    Public Enum enum腐蚀性判别类型
        其他
        Ⅰ类
        Ⅱ类
        Ⅲ类
        A类_直接临水或强透水层中的地下水
        B类_弱透水中的地下水
        A类_强透水土层
        B类_弱透水土层
        长期浸水
        干湿交替
        A类_地下水以上的碎石土砂土稍湿粉土及坚硬硬塑粘性土
        B类_湿很湿的粉土及可塑软塑流塑的粘性土
    End Enum
    Public Enum enum腐蚀性评价内容
        按环境类型评价水对混凝土结构的腐蚀性
        按地层渗透性评价水对混凝土结构的腐蚀性
        评价水对混凝土结构中钢筋的腐蚀性
        按环境类型评价土对混凝土结构的腐蚀性
        按地层渗透性评价土对混凝土结构的腐蚀性
        评价土对混凝土结构中钢筋的腐蚀性
        评价土对钢结构的腐蚀性
    End Enum

    Public Structure stru腐蚀性判定结果
        Dim 判定结果 As enum腐蚀性等级
        Dim 判别类型 As enum腐蚀性判别类型
        Dim 指标值 As Double
        Dim 化学指标名称 As String
        Dim 评价项目内容 As enum腐蚀性评价内容
    End Structure
End Namespace
