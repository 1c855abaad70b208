' Defines the XML-serialisable model of gravity-type blocks, using Japanese element names. Root
' holds the block list, whose items XmlSerializer writes and reads under a different element name
' for each concrete subclass. BlockInfo is the abstract base carrying the common fields (type
' code, name, number, unit weight, placement origin and an RGBA colour), and Caisson adds five
' nested parts. Every class has a parameterless constructor that sets defaults and creates its
' nested objects and lists, which XmlSerializer needs in order to instantiate them.
Imports System.Xml.Serialization

Public Class Root
    ''' <summary>
    ''' Each XmlArrayItem binds one subclass to its element name inside the array element, so the
    ''' element name alone decides which type is rebuilt on reading.
    ''' </summary>
    <XmlArray("重力式ブロック"), XmlArrayItem("ケーソン", GetType(Caisson))>
    <XmlArrayItem("L型", GetType(LBlock))>
    <XmlArrayItem("傾斜型L型", GetType(SLBlock))>
    <XmlArrayItem("任意形状", GetType(ArbBlock))>
    Public bi As List(Of BlockInfo)

    Public Sub New()
        bi = New List(Of BlockInfo)

        bi.Clear()
    End Sub

End Class

<XmlRoot("ブロック共通項目")>
Public MustInherit Class BlockInfo
    <XmlElement("ブロックタイプ")>
    Public Tp As Integer
    <XmlElement("名称")>
    Public Name As String
    <XmlElement("ブロック番号")>
    Public BNo As Integer
    <XmlElement("単重")>
    Public Wt1 As Double
    <XmlElement("配置基準X")>
    Public PlaceX As Double
    <XmlElement("配置基準Y")>
    Public PlaceY As Double
    <XmlElement("配置基準Z")>
    Public PlaceZ As Double

    <XmlElement("R")>
    Public clR As Integer
    <XmlElement("G")>
    Public clG As Integer
    <XmlElement("B")>
    Public clB As Integer
    <XmlElement("A")>
    Public clA As Double


    Public Sub New()
        Tp = 0
        Name = ""
        BNo = 0
        Wt1 = 0.0
        PlaceX = 0.0
        PlaceY = 0.0
        PlaceZ = 0.0
        ' The default colour is light grey, 221, 221, 221, with alpha 1.0.
        clR = 221
        clG = 221
        clB = 221
        clA = 1.0
    End Sub

End Class

<XmlRoot("ケーソン")>
Public Class Caisson
    Inherits BlockInfo

    <XmlElement("基本条件")>
    Public CK As CaissonKihon
    <XmlElement("室寸法")>
    Public CS As CaissonShitsu
    <XmlElement("鉢巻")>
    Public H As KakuHachi
    <XmlElement("フーチング")>
    Public F As Footing
    <XmlElement("中詰材")>
    Public N As NakaUra


    Public Sub New()
        CK = New CaissonKihon
        CS = New CaissonShitsu
        H = New KakuHachi
        F = New Footing
        N = New NakaUra
    End Sub


End Class

Public Class CaissonKihon
    <XmlElement("幅")>
    Public B As Double
    <XmlElement("前壁厚")>
    Public Sf As Double
    <XmlElement("後壁厚")>
    Public Sb As Double
    <XmlElement("隔壁厚-法直方向")>
    Public Kb As Double
    <XmlElement("延長")>
    Public L As Double
    <XmlElement("左側壁厚")>
    Public Sl As Double
    <XmlElement("右側壁厚")>
    Public Sr As Double
    <XmlElement("隔壁厚-法平方向")>
    Public Kl As Double
    <XmlElement("高さ")>
    Public H As Double
    <XmlElement("底版厚")>
    Public Bp As Double
    <XmlElement("ハンチ厚")>
    Public Hn As Double
    <XmlElement("上床版厚")>
    Public Up As Double

    Public Sub New()
        B = 0.0 : Sf = 0.0 : Sb = 0.0 : Kb = 0.0
        L = 0.0 : Sl = 0.0 : Sr = 0.0 : Kl = 0.0
        H = 0.0 : Bp = 0.0 : Hn = 0.0 : Up = 0.0
    End Sub
End Class

Public Class CaissonShitsu
    <XmlElement("室数-法直方向")>
    Public nB As Integer
    <XmlElement("室数-法平方向")>
    Public nL As Integer
    ''' <summary>
    ''' Each width is written as its own 幅 element inside the named array element, in list order.
    ''' </summary>
    <XmlArray("室幅-法直方向"), XmlArrayItem("幅")>
    Public Bs As List(Of Double)
    <XmlArray("室幅-法平方向"), XmlArrayItem("幅")>
    Public Ls As List(Of Double)


    Public Sub New()
        Bs = New List(Of Double)
        Ls = New List(Of Double)

        nB = 0 : nL = 0

        Bs.Clear() : Ls.Clear()
    End Sub

End Class
