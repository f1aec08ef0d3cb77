' Enums for database version, update path, survey data format, usage mode and a letter table; each
' takes consecutive values starting from 0.
Namespace TorneRex
    Public Enum 理正数据库版本
        理正8x
        理正9x
    End Enum
    Public Enum enum更新到数据库的方式
        从数据集合更新到数据库
        从表集更新到数据库
        手动方式
    End Enum

    Public Enum 勘察数据格式
        理正
        华宁
    End Enum

    Public Enum enum使用模式
        桌面方式
        云端方式
    End Enum

    ''' <summary>
    ''' xx takes 0, so each letter's value equals its position in the alphabet: A = 1, Z = 26.
    ''' </summary>
    Public Enum enum字母和数字对应枚举

        xx
        A
        B
        C
        D
        E
        F
        G
        H
        I
        J
        K
        L
        M
        N
        O
        P
        Q
        R
        S
        T
        U
        V
        W
        X
        Y
        Z
    End Enum
End Namespace
