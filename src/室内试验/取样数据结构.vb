Imports JalraNor.岩土工程参数取值
Imports JalraNor.数学数据
Imports JalraNor.基本数据

Namespace 室内试验
    ''' <summary>
    ''' 取样数据结构。
    ''' </summary>
    Public Structure 取样数据结构
        ''' <summary>
        ''' Sampling depth. The sort orders samples by hole number compared as text, then by this
        ''' depth. Being a structure, a copy taken from a list is separate from the list item, so a
        ''' changed field must be written back.
        ''' </summary>
        Public qysd As Double
        Public zkbh As String
        Public tymc As String
        Public 土层编号 As String
        Public QYCD取样长度 As Double
        ''' <summary>
        ''' The tests read 原状土样, 扰动土样 and 岩样 here.
        ''' </summary>
        Public 取样类型 As 取样类型
        Public 风化程度 As CHNFHCD
        Public 地质成因 As DZCY
        Public 地质时代 As DZSD
        Public tcmsd As MISIDU
        Public tcksx As KESUXING
        Public tcsid As SIDU
        Public 取样编号 As Integer    '取样编号
        ''' <summary>
        ''' 孔隙比 uses this together with 天然含水率 and 天然密度.
        ''' </summary>
        Public 比重 As Double
        ''' <summary>
        ''' This is in percent. 孔隙比 divides it by 100, and 液性指数 subtracts 塑限 from it, so 液限 and 塑限
        ''' must be in percent too.
        ''' </summary>
        Public 天然含水率 As Double
        ''' <summary>
        ''' 孔隙比 uses this directly as a divisor, and 天然重度 scales it by 9.8.
        ''' </summary>
        Public 天然密度 As Double
        Public 干密度 As Double
        Public 颗粒密度 As Double
        Public 吸水率 As Double
        Public 饱和吸水率 As Double
        Public 天然单轴抗压强度 As Double
        Public 烘干单轴抗压强度 As Double
        Public 饱和单轴抗压强度 As Double
        Public 软化系数 As Double
        Public 抗剪断试验内聚力 As Double
        Public 抗剪断试验内摩擦角 As Double
        Public 直接剪切内聚力 As Double
        Public 直接剪切内摩擦角 As Double
        ''' <summary>
        ''' 液性指数 divides by 液限 − 塑限, so the two must differ for a finite result.
        ''' </summary>
        Public 液限 As Double
        Public 塑限 As Double
        Public 横波波速 As Double
        Public 纵波波速 As Double
        ''' <summary>
        ''' cls粒径 checks a list of these for a total content of 100.
        ''' </summary>
        Public 粒径组成 As 粒径组成
        ''' <summary>
        ''' 理正取样表中的取样性质、上下孔段深度、保护深度、采取时间等字段
        ''' </summary>
        Public qyxz As String
        Public qysgd As Double
        Public qyxgd As Double
        Public bhsd As Double
        Public cqsj As String
        Public qygd As Double
        Public bzd As String
        Public bzdx As String
        Public cybc As String
        Public bzdj As String
        Public cydw As String
        Public ptype As String
        Public qyzk As String

        Public ReadOnly Property 压缩模量0_0dot05 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot05_0dot1 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot1_0dot2 As Double
            Get

                Try
                Catch ex As Exception

                End Try

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot2_0dot3 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot3_0dot4 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot4_0dot5 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot5_0dot6 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot6_0dot7 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 压缩模量0dot7_0dot8 As Double
            Get

            End Get
        End Property


        ''' <summary>
        ''' Liquidity index, rounded to 2 decimals. For example, water content 30, plastic limit 20
        ''' and liquid limit 40 give (30-20)/(40-20) = 0.50.
        ''' </summary>
        Public ReadOnly Property 液性指数 As Double
            Get
                Try
                    ' Double division does not throw here. When 液限 equals 塑限, the result is
                    ' Infinity or NaN.
                    Return Math.Round((Me.天然含水率 - 塑限) / (液限 - 塑限), 2)
                Catch ex As Exception

                End Try
            End Get
        End Property

        ''' <summary>
        ''' Void ratio from water content in percent, 比重 and 天然密度. For example, 25, 2.70 and 1.90
        ''' give 1.25 × 2.70 / 1.90 - 1 ≈ 0.78.
        ''' </summary>
        Public ReadOnly Property 孔隙比 As Double
            Get
                Try
                    ' A zero 天然密度 gives Infinity rather than an exception.
                    Return (Me.天然含水率 / 100.0R + 1) * Me.比重 * 1.0R / Me.天然密度 - 1
                Catch ex As Exception

                End Try
            End Get
        End Property
        ''' <summary>
        ''' The density is scaled by 9.8, so a density of 1.90 gives 18.62.
        ''' </summary>
        Public ReadOnly Property 天然重度 As Double
            Get
                Return 天然密度 * 9.8
            End Get
        End Property
        Public ReadOnly Property 饱和度 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 孔隙率 As Double
            Get

            End Get
        End Property
        Public ReadOnly Property 塑性指数 As Double
            Get

            End Get
        End Property


    End Structure
End Namespace
