' Core value types and enums for boreholes, strata, drilling runs and water levels. Other
' namespaces use them through qualified names such as 基本数据.钻孔编号高程数据结构. The structures only hold
' data and run no checks. Several enums reserve 未定义 = 0, so a new structure, whose fields all
' start at zero, reads as undefined. Enums that start at 1 leave zero matching none of their
' members.
Namespace 基本数据

    ''' <summary>
    ''' 地质成因
    ''' </summary>
    Public Enum DZCY
        未定义 = 0
        ''' <summary>
        ''' Values are set explicitly from 0 to 21. Combining them does not work: al Or pl gives 3,
        ''' which is dl, so the mixed origin needs its own member, al_pl = 13.
        ''' </summary>
        al = 1
        pl = 2
        dl = 3
        el = 4
        eol = 5
        gl = 6
        fgl = 7
        h = 8
        mc = 9
        m = 10
        ch = 11
        ml = 12
        al_pl = 13
        del = 14
        o = 15
        pd = 16
        sef = 17
        b = 18
        l = 19
        col = 20
        pr = 21
    End Enum
    ''' <summary>
    ''' One row of an origin code table: the English code, the Chinese name and an ordinal.
    ''' </summary>
    Public Structure stru地质成因中英文对照

        Dim 英文代号 As String
        Dim 中文名称 As String
        Dim 序号 As Integer
    End Structure


    ''' <summary>
    ''' 地质时代
    ''' </summary>
    Public Enum DZSD
        未定义 = 0
        ''' <summary>
        ''' Only 未定义 is numbered; the rest count up by position, so Q4 = 1, Q41 = 2 and Ar = 21.
        ''' Inserting a member shifts every value after it, which changes any stored numbers.
        ''' </summary>
        Q4
        Q41
        Q42
        Q3
        Q2
        Q1
        N
        E
        K
        J
        T
        P
        C
        D
        S
        O
        γβ
        Epsilon
        Z
        Pt
        Ar


        ''' <summary>
        ''' The formation codes continue the same count, so K2z takes 22, right after Ar.
        ''' </summary>
        K2z
        K1w

        J3p
        J3sn
        J2s
        J2x
        J1zl
        J1z

        T3xj
        T3Jx
        T2l
        T2b
        T1j
        T1f
        T1d

        P3c
        P3d
        P3l
        P3w
        P2m
        P2q
        P1l

        C2w
        D3s
        D2x

        S2hx
        S2h
        S2s
        S1xh
        S1s
        S1lr
        S1x
        S1l

        O3w
        O3l
        O2b
        O2s
        O2g
        O1m
        O1d
        O1h
        O1f
        O1t
        O1n

        Epsilon3m
        Epsilon3s
        Epsilon3bx
        Epsilon3g
        Epsilon2p
        Epsilon2q
        Epsilon2b
        Epsilon2s
        Epsilon2m
        Epsilon2g
        Epsilon1q
        Epsilon1sl
        Epsilon1j
        Epsilon1t
        Epsilon1jz
        Epsilon1m
        Epsilon1sp
        Epsilon1lj
        Epsilon1n
        Epsilon1s
        Epsilon1b
        Z2d
        Z2s
        Z1ds
        Z1g
        Z1w
        Nh2n
        Nh2my
        Nh2m
        Nh2d
        Nh2q
        Nh2d1
        Qb2m
        Qb2h
        Qb2l

    End Enum

    Public Structure stru地层时代中英文对照

        Dim 英文代号 As String
        Dim 序号 As Integer

        ''' <summary>
        ''' One As clause covers all six names, so each of them is a String.
        ''' </summary>
        Dim 宙, 界, 系, 统, 群, 组 As String

    End Structure


    ''' <summary>
    ''' 封闭土层次类主类对照结构，用于根据土层次类分析土层主类，填充zk_jbxx_dcbno字段
    ''' </summary>
    Public Structure stru地层次类主类对照
        ''' <summary>
        ''' One main class holds all of its subclasses in tczlm. To find the main class of a
        ''' subclass, search each entry's tczlm for that subclass name.
        ''' </summary>
        Dim tclm As String  '土层类型亦即主类

        '主类下的次类用字符串拼接而成，一个次类后面都用"|"隔开，如某主类下有"杂填土|素填土|冲填土|冲洗土"这4个次类
        Dim tczlm As String '土层类型的次类，在地质体中土层类型由主类加次类组成，如"土-杂填土"，土为主类，杂填土为次类。在岩土材料数据库文件中，土层类型的主类由单独的字段类型表示，而土层类型由次类表示；在"C_ZHU_LEI"表中描述了主类编号和主类名称，在"C_TU_LEI_JL"中描述了主类下的次类及其代码。

    End Structure

    ''' <summary>
    ''' 勘察钻孔类型
    ''' </summary>
    Public Structure 勘察钻孔类型
        ''' <summary>
        ''' Pairs a borehole type name with the name of the drawing block used for it.
        ''' </summary>
        Dim 钻孔类型名称 As String
        Dim 钻孔图块图形名称 As String
    End Structure


    ''' <summary>
    ''' 一个地层实体的一般数据
    ''' </summary>
    Public Structure 地层一般数据
        Dim gcsy As Integer
        Dim zkbh As String
        Dim zkbg As Double
        Dim TCZCBH As Short  '土层主层编号,土层主层编号：-1:回次内没有土样(如详查的少量钻孔),0:为第一个土层,1:为第二个土层,依次类推
        Dim TCYCBH As Short  '土层亚层：-1:同一层号内的数据不连续,第一个亚层的编号根据是否有表层土判断,如果钻孔下部开始回次不连续,则从第二亚层起向下编号,这种方式只用于后期使用手录数据的较早的那一批工程.
        Dim tccycbh As Short '连续土层次序编号：为0:是残积土,1为第一个土层,依此类推

        Dim tcmc As String '土层名称，指字符串类型的土层名称，主要包括土类的名称，加次要特征的形容词加描述文字，如"灰褐色粘土"、含碎石或卵石多少情况等！
        Dim tclm As String '土层代号，主要用于地层柱状图与钻孔柱状图绘图，及其三维图，等！
    End Structure

    ''' <summary>
    ''' 一个地层实体的一般属性数据
    ''' </summary>
    Public Structure 地层一般属性数据
        ''' <summary>
        ''' RockOrSoil has Rock = 1 and Soil = 2, so an unset field holds 0, which names neither.
        ''' </summary>
        Dim 岩土类型 As RockOrSoil  '5,6,7列

        Dim 土层颜色 As String   '8,9列
        ''' <summary>
        ''' CHNFHCD runs from 未定义 = 0 through 残积土 = 1 up to 微风化 = 5, in the written order.
        ''' </summary>
        Dim 风化程度 As CHNFHCD  '30,31列   对于岩类的土层是地层的风化程度

        Dim 地质成因 As DZCY  '32,33列
        Dim 地质时代 As DZSD  '34,35列

        Dim 岩层倾向 As Double  '36,37列
        Dim 岩层倾角 As Double  '38,39列

        ''' <summary>
        ''' These three enums each reserve 0 as 未定义, so an unset field reads as undefined.
        ''' </summary>
        Dim tcmsd As MISIDU '密实度
        Dim tcksx As KESUXING '可塑程度
        Dim tcsid As SIDU  '潮湿程度
        ''' <summary>
        ''' State, cementation and bedding are free text, unlike the enum-typed fields above.
        ''' </summary>
        Dim tcztx As String   '状态
        Dim tcjycd As String '胶结程度
        Dim tcpl As String  '成层情况

        Dim tcjlfy As String


    End Structure


    ''' <summary>
    ''' 钻探回次数据单元结构
    ''' </summary>
    Public Structure 钻探回次
        ''' <summary>
        ''' Holds only the top and bottom depth of one drilling run.
        ''' </summary>
        Dim 顶深度 As Double
        Dim 底深度 As Double


    End Structure


    ''' <summary>
    ''' 岩土材料的方位字段
    ''' </summary>
    Public Enum RockOrSoil
        Rock = 1
        Soil = 2
    End Enum

    Public Enum CHNFHCD
        未定义 = 0
        残积土 = 1    '土层风化程度
        全风化   '2
        强风化  '3 
        中风化  '4

        微风化 '5
    End Enum

    ''' <summary>
    ''' Values rise from 松散 = 1 to 很密 = 5, so a numeric comparison follows the written order of
    ''' density.
    ''' </summary>
    Public Enum MISIDU
        未定义 = 0
        松散 = 1
        稍密
        中密
        密实
        很密
    End Enum

    ''' <summary>
    ''' Runs from 流塑 = 1 up to 坚硬 = 5.
    ''' </summary>
    Public Enum KESUXING
        未定义 = 0
        流塑 = 1
        软塑
        可塑
        硬塑
        坚硬
    End Enum

    ''' <summary>
    ''' Runs from 稍湿 = 1 up to 饱和 = 4.
    ''' </summary>
    Public Enum SIDU
        未定义 = 0
        稍湿 = 1
        湿
        很湿
        饱和
    End Enum

    ''' <summary>
    ''' 是 = 0, so an unset field of this type reads as 是, not 否.
    ''' </summary>
    Public Enum enumFD是否
        是 = 0
        否
    End Enum

    ''' <summary>
    ''' 初见水位 = 0, so an unset 水位类型 field reads as the first-seen level.
    ''' </summary>
    Public Enum 水位类型
        初见水位 = 0
        稳定水位

    End Enum

    ''' <summary>
    ''' 地下水类型
    ''' </summary>
    Public Enum enum地下水类型
        上层滞水 = 1
        潜水
        承压水
        其他
    End Enum

    ''' <summary>
    ''' 钻孔深度类型，控制孔，工程勘察规范3.0.12
    ''' </summary>
    Public Enum 钻孔深度类型
        ''' <summary>
        ''' 控制孔
        ''' </summary>
        控制孔 = 0
        ''' <summary>
        ''' 一般孔
        ''' </summary>
        一般孔 = 1
    End Enum

    ''' <summary>
    ''' 钻孔一般数据结构
    ''' </summary>
    Public Structure 钻孔编号高程数据结构
        ''' <summary>
        ''' 钻孔编号
        ''' </summary>
        Public zkbh As String
        ''' <summary>
        ''' 钻孔顶标高
        ''' </summary>
        Public zkbg As Double
        ''' <summary>
        ''' 钻孔顶的x坐标不是里程坐标，是实际坐标
        ''' </summary>
        Public zkx As Double
        ''' <summary>
        ''' 钻孔顶的y坐标不是标高，是实际y坐标
        ''' </summary>
        Public zky As Double
        ''' <summary>
        ''' 钻孔在CAD图形文件中的里程坐标
        ''' </summary>
        Public zklc As Double
        ''' <summary>
        ''' 钻孔底标高(由于理正数据中有此属性，用于保持理正标准钻孔信息表不变，因此没有删除，省市功能用钻探深度与钻孔顶标高作差来计算)
        ''' </summary>
        Public zkpil As Double
        ''' <summary>
        ''' 钻孔实际勘探深度
        ''' </summary>
        Public 勘探深度 As Double
        ''' <summary>
        ''' 钻孔设计勘探深度
        ''' </summary>
        Public 设计勘探深度 As Double

        ''' <summary>
        ''' 钻孔类型名称，岬口、控制孔之类的
        ''' </summary>
        Public zklx As String

        ''' <summary>
        ''' 钻探进尺深度
        ''' </summary>
        Public 钻探进尺深度 As Double

        ''' <summary>
        ''' 华宁勘察文件中的钻孔深度
        ''' </summary>
        Public 华宁勘察文件钻孔深度 As Double
        ''' <summary>
        ''' 钻孔钻机类型
        ''' </summary>
        Public 钻孔钻机类型 As String
        ''' <summary>
        ''' 钻探开始日期
        ''' </summary>
        Public 钻探开始日期 As String
        ''' <summary>
        ''' 钻探结束日期
        ''' </summary>
        Public 钻探结束日期 As String

        ''' <summary>
        ''' 钻孔深度类型，控制孔可以越出桩底2米或者与桩同深，一般孔标注到桩底标高后可以越出0.5米，或者按桩长的1/3之类
        ''' </summary>
        Public 钻孔深度类型 As 钻孔深度类型

        ''' <summary>
        ''' 钻孔直径，在天津工程中钻孔直径均为110毫米，有些孔有时为了取样方便会增大直径
        ''' </summary>
        Public 钻孔直径 As Double

        ''' <summary>
        ''' 钻孔顶在CAD文件中的实际里程坐标，即x坐标.这个坐标要乘以图纸比例才是钻孔真实的勘察现场实际里程坐标
        ''' </summary>
        Public 钻孔顶在CAD文件中的实际里程坐标_即x坐标 As Double
        ''' <summary>
        ''' 钻孔顶在CAD文件中的实际标高坐标，即y坐标.这个坐标要乘以图纸比例才是钻孔真实的勘察现场实际标高
        ''' </summary>
        Public 钻孔顶在CAD文件中的实际标高坐标_即y坐标 As Double


        ''' <summary>
        ''' 平面上钻孔点在中心线上的投影点的x坐标
        ''' </summary>
        Public 平面上钻孔点在中心线上的投影点的x坐标 As Double
        ''' <summary>
        ''' 平面上钻孔点在中心线上的投影点的y坐标
        ''' </summary>
        Public 平面上钻孔点在中心线上的投影点的y坐标 As Double

        ''' <summary>
        ''' 本钻孔在中心线上的投影里程，生成横断面需用到
        ''' </summary>
        Dim 本钻孔在中心线上的投影里程_生成横断面需用到 As Double

        ''' <summary>
        ''' 本钻孔在相对于中心线的偏移，生成横断面需用到
        ''' </summary>
        Dim 本钻孔在相对于中心线的偏移_生成横断面需用到 As Double

        ''' <summary>
        ''' 长沙地区砂层(透水层)地下水揭露空段定义的虚拟孔标记
        ''' </summary>
        Public 是否虚拟孔 As Boolean
    End Structure

    ''' <summary>
    ''' 水位数据结构
    ''' </summary>
    Public Structure 水位数据结构

        ''' <summary>
        ''' One water level record keyed by borehole number. 水位标高 and 水位深度 are stored side by side;
        ''' neither is derived from the other, so each must be filled.
        ''' </summary>
        Dim 钻孔号 As String
        Dim 水位标高 As Double
        Dim 水位深度 As Double
        Dim 地下水层号 As Integer
        Dim 地下水类型 As enum地下水类型 '1：地下水类型1（对应于：上层滞水）；2：地下水类型2（对应于：潜水）；3：地下水类型3（对应于：承压水）；4：地下水类型4（其他）
        Dim 水位类型 As 水位类型


        ''' <summary>
        ''' 水位观测日期，华宁勘察文件使用
        ''' </summary>
        Dim 水位观测日期 As String

    End Structure

End Namespace
