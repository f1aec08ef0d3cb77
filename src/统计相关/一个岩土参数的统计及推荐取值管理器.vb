Namespace 统计相关
    ''' <summary>
    ''' 一个地层的一个岩土参数的统计（GB 50021-2001第14.2节）及其推荐取值
    ''' </summary>
    Public Class 一个岩土参数的统计及推荐取值管理器
        ''' <summary>
        ''' 所统计地层的地层编号
        ''' </summary>
        Public 数据类型 As String
        Public 统计参数 As 统计参数
        Public 推导岩土参数集合 As New List(Of 岩土工程参数取值.推导岩土参数数据结构)

        Public Sub New(代号 As String, 地层 As 基本数据.地层数据结构, 岩土参数名 As String, 数据集合 As List(Of Double), 配置文件管理器 As cls配置文件管理器)
            数据类型 = 地层.TCBH
            ' Find returns a default structure when no name matches, so 有设置 guards each use of the
            ' setting's rounding and standard-value choice.
            Dim 有设置 As Boolean = 配置文件管理器.岩土统计参数设置集合.Exists(Function(ss) ss.岩土参数名 = 岩土参数名)
            Dim 设置 As 岩土统计参数设置 = 配置文件管理器.岩土统计参数设置集合.Find(Function(ss) ss.岩土参数名 = 岩土参数名)
            ' 数据集合 must hold at least one value, because Average, Min and Max throw on an empty
            ' sequence.
            Dim n As Integer = 数据集合.Count
            Dim 平均值 As Double = 数据集合.Average
            Dim 标准差 As Double = 0
            ' This is the sample standard deviation with n − 1, so a single value gives 0.
            If n > 1 Then 标准差 = Math.Sqrt(数据集合.Sum(Function(s) (s - 平均值) ^ 2) / (n - 1))
            With 统计参数
                .统计频数 = n
                .最小值 = 数据集合.Min
                .最大值 = 数据集合.Max
                ' δ is set to 0 when the mean is 0, which avoids a division by zero.
                .变异系数 = If(平均值 = 0, 0, 标准差 / 平均值)
                ' γs = 1 ± (1.704/√n + 4.678/n²)δ
                Dim 正负号 As Integer = If(设置.计算修正系数时的正负号取值 = 回归计算修正系数时的正负号取值.正号, 1, -1)
                ' For n = 6, δ = 0.1 and the minus sign: 1 − (1.704/2.449 + 4.678/36) × 0.1 = 1 −
                ' 0.0826 ≈ 0.917.
                .回归修正系数 = 1 + 正负号 * (1.704 / Math.Sqrt(n) + 4.678 / (n * n)) * .变异系数
                Dim 标准值 As Double = 平均值
                ' The mean stands unless the setting asks for regression. Then n ≥ 6 uses γs ×
                ' mean, and a smaller n takes the minimum or maximum if so set and otherwise keeps
                ' the mean.
                If 有设置 AndAlso 设置.标准值的取值方式 = 统计时岩土参数标准值的取值方式.按回归修正取值 Then
                    If n >= 6 Then
                        标准值 = .回归修正系数 * 平均值
                    ElseIf 设置.标准值按线性回归修正时频数不足6个时的处理方法 = 标准值采用回归修正值时岩土参数频数不足6个时的处理方法.按最小值取值 Then
                        标准值 = .最小值
                    ElseIf 设置.标准值按线性回归修正时频数不足6个时的处理方法 = 标准值采用回归修正值时岩土参数频数不足6个时的处理方法.按最大值取值 Then
                        标准值 = .最大值
                    End If
                End If
                .平均值 = 平均值
                .标准差 = 标准差
                .标准值 = 标准值
                ' Without a setting, all three values stay unrounded.
                If 有设置 Then
                    .平均值 = Math.Round(平均值, 设置.小数保留位数)
                    .标准差 = Math.Round(标准差, 设置.小数保留位数)
                    .标准值 = Math.Round(标准值, 设置.小数保留位数)
                End If
            End With
            ' Each manager adds one derived parameter, which holds the standard value after any
            ' rounding.
            Dim 推导参数 As 岩土工程参数取值.推导岩土参数数据结构
            推导参数.tcbh = 地层.TCBH
            推导参数.tcmc = 地层.tcmc
            推导参数.tclm = 地层.tclm
            推导参数.来源 = 代号
            推导参数.推导参数名称 = 岩土参数名
            推导参数.推导参数取值 = 统计参数.标准值
            推导岩土参数集合.Add(推导参数)
        End Sub
    End Class
End Namespace
