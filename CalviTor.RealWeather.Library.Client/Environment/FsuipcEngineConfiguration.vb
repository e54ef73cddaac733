Imports System.Xml

Namespace Environment
''' <summary>
''' All settings are Shared, so there is one configuration per process. Load and Save always read
''' and write that single copy.
''' </summary>
Public Class FsuipcEngineConfiguration

#Region "Private variables"

    ''' <summary>
    ''' ProcessTimeOut is held as a Byte, so the field can only hold 0 to 255. This is the same
    ''' range that Convert.ToByte in Load accepts.
    ''' </summary>
    Private Shared fProcessTimeOut As Byte
    ''' <summary>
    ''' The configuration lives in these Shared backing fields. Within this class they are read and
    ''' written only through the matching properties below, including in the constructor, Load and
    ''' Save.
    ''' </summary>
    Private Shared fCommunicationDelay As Short

    Private Shared fVisibilityControlLoopDelay As Short
    Private Shared fVisibilityChangeDelay As Short
    ''' <summary>
    ''' VisibilityChangeFactor is the one Integer among otherwise Short settings, so it can hold
    ''' values above 32767, for example 50000, which none of the delay settings can.
    ''' </summary>
    Private Shared fVisibilityChangeFactor As Integer

    Private Shared fWindControlLoopDelay As Short
    Private Shared fNormalWindChangeDelay As Short
    Private Shared fMinimumWindChangeDelay As Short
    ''' <summary>
    ''' The minimum, normal and maximum wind change delays are stored independently. Nothing here
    ''' checks that minimum ≤ normal ≤ maximum, so a file with minimum 30 and maximum 10 loads as
    ''' written.
    ''' </summary>
    Private Shared fMaximumWindChangeDelay As Short

    Private Shared fMaximumGustDelay As Short
    Private Shared fMaximumVariableDirectionDelay As Short
    ''' <summary>
    ''' NaturalWindMovement is the only Boolean setting, so it is the only one parsed with
    ''' Convert.ToBoolean rather than a numeric conversion.
    ''' </summary>
    Private Shared fNaturalWindMovement As Boolean

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Runs once, before any member is first used. Every setting is zero or False until Load is
    ''' called.
    ''' </summary>
    Shared Sub New()

        ' Shared fields already start at 0 and False, so these assignments set the same values
        ' explicitly. They go through the properties, whose setters only store the value, so the
        ' result is identical to setting the fields directly.
        ProcessTimeOut = 0
        CommunicationDelay = 0
        VisibilityControlLoopDelay = 0
        VisibilityChangeDelay = 0
        VisibilityChangeFactor = 0
        WindControlLoopDelay = 0
        NormalWindChangeDelay = 0
        MinimumWindChangeDelay = 0
        MaximumWindChangeDelay = 0
        MaximumGustDelay = 0
        MaximumVariableDirectionDelay = 0
        NaturalWindMovement = False

    End Sub

#End Region

#Region "Public properties"

    Public Shared Property ProcessTimeOut() As Byte
        Get
            Return fProcessTimeOut
        End Get
        Set(ByVal value As Byte)
            fProcessTimeOut = value
        End Set
    End Property
    ''' <summary>
    ''' The setters store whatever they are given, with no range check. A negative delay such as -5
    ''' is accepted here, and Load also accepts the text "-5".
    ''' </summary>
    Public Shared Property CommunicationDelay() As Short
        Get
            Return fCommunicationDelay
        End Get
        Set(ByVal value As Short)
            fCommunicationDelay = value
        End Set
    End Property

    Public Shared Property VisibilityControlLoopDelay() As Short
        Get
            Return fVisibilityControlLoopDelay
        End Get
        Set(ByVal value As Short)
            fVisibilityControlLoopDelay = value
        End Set
    End Property
    Public Shared Property VisibilityChangeDelay() As Short
        Get
            Return fVisibilityChangeDelay
        End Get
        Set(ByVal value As Short)
            fVisibilityChangeDelay = value
        End Set
    End Property
    Public Shared Property VisibilityChangeFactor() As Integer
        Get
            Return fVisibilityChangeFactor
        End Get
        Set(ByVal value As Integer)
            fVisibilityChangeFactor = value
        End Set
    End Property

    Public Shared Property WindControlLoopDelay() As Short
        Get
            Return fWindControlLoopDelay
        End Get
        Set(ByVal value As Short)
            fWindControlLoopDelay = value
        End Set
    End Property
    Public Shared Property NormalWindChangeDelay() As Short
        Get
            Return fNormalWindChangeDelay
        End Get
        Set(ByVal value As Short)
            fNormalWindChangeDelay = value
        End Set
    End Property
    Public Shared Property MinimumWindChangeDelay() As Short
        Get
            Return fMinimumWindChangeDelay
        End Get
        Set(ByVal value As Short)
            fMinimumWindChangeDelay = value
        End Set
    End Property
    Public Shared Property MaximumWindChangeDelay() As Short
        Get
            Return fMaximumWindChangeDelay
        End Get
        Set(ByVal value As Short)
            fMaximumWindChangeDelay = value
        End Set
    End Property

    Public Shared Property MaximumGustDelay() As Short
        Get
            Return fMaximumGustDelay
        End Get
        Set(ByVal value As Short)
            fMaximumGustDelay = value
        End Set
    End Property
    Public Shared Property MaximumVariableDirectionDelay() As Short
        Get
            Return fMaximumVariableDirectionDelay
        End Get
        Set(ByVal value As Short)
            fMaximumVariableDirectionDelay = value
        End Set
    End Property

    Public Shared Property NaturalWindMovement() As Boolean
        Get
            Return fNaturalWindMovement
        End Get
        Set(ByVal value As Boolean)
            fNaturalWindMovement = value
        End Set
    End Property

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Every attribute must be present and parseable. GetAttribute returns an empty string for a
    ''' missing attribute, and Convert then throws FormatException. Properties assigned before the
    ''' failing attribute keep their new values.
    ''' </summary>
    Public Shared Sub Load(ByVal pXmlElement As XmlElement)

        ' Must be 0 to 255. A larger number throws OverflowException rather than wrapping round.
        ProcessTimeOut = Convert.ToByte(pXmlElement.GetAttribute("ProcessTimeOut"))

        ' Each Short setting is parsed with Convert.ToInt16, so text outside -32768 to 32767
        ' throws OverflowException. For example, "40000" fails on this line and leaves
        ' ProcessTimeOut already updated.
        CommunicationDelay = Convert.ToInt16(pXmlElement.GetAttribute("CommunicationDelay"))
        VisibilityControlLoopDelay = Convert.ToInt16(pXmlElement.GetAttribute("VisibilityControlLoopDelay"))
        VisibilityChangeDelay = Convert.ToInt16(pXmlElement.GetAttribute("VisibilityChangeDelay"))
        ' Read through Convert.ToInt32, so any value the Integer property holds loads.
        VisibilityChangeFactor = Convert.ToInt32(pXmlElement.GetAttribute("VisibilityChangeFactor"))
        WindControlLoopDelay = Convert.ToInt16(pXmlElement.GetAttribute("WindControlLoopDelay"))
        NormalWindChangeDelay = Convert.ToInt16(pXmlElement.GetAttribute("NormalWindChangeDelay"))
        MinimumWindChangeDelay = Convert.ToInt16(pXmlElement.GetAttribute("MinimumWindChangeDelay"))
        ' MinimumWindChangeDelay and MaximumWindChangeDelay are parsed separately, with no
        ' comparison between them after loading.
        MaximumWindChangeDelay = Convert.ToInt16(pXmlElement.GetAttribute("MaximumWindChangeDelay"))
        MaximumGustDelay = Convert.ToInt16(pXmlElement.GetAttribute("MaximumGustDelay"))
        MaximumVariableDirectionDelay = Convert.ToInt16(pXmlElement.GetAttribute("MaximumVariableDirectionDelay"))

        ' Accepts "True" or "False" in any letter case, which matches what Boolean.ToString writes
        ' in Save.
        NaturalWindMovement = Convert.ToBoolean(pXmlElement.GetAttribute("NaturalWindMovement"))

    End Sub

    ''' <summary>
    ''' Writes every attribute that Load reads, under the same names. Attributes already on the
    ''' element are overwritten.
    ''' </summary>
    Public Shared Sub Save(ByVal pXmlElement As XmlElement)

        ' Every value is written with its own ToString, so Save followed by Load on the same
        ' element restores all twelve settings unchanged. For example, a ProcessTimeOut of 30 is
        ' written as "30" and read back by Convert.ToByte as 30.
        pXmlElement.SetAttribute("ProcessTimeOut", ProcessTimeOut.ToString)

        pXmlElement.SetAttribute("CommunicationDelay", CommunicationDelay.ToString)
        pXmlElement.SetAttribute("VisibilityControlLoopDelay", VisibilityControlLoopDelay.ToString)
        pXmlElement.SetAttribute("VisibilityChangeDelay", VisibilityChangeDelay.ToString)
        ' VisibilityChangeFactor is written from an Integer and read back with Convert.ToInt32, so
        ' a value such as 50000 round-trips. Read as a Short, the same text would throw.
        pXmlElement.SetAttribute("VisibilityChangeFactor", VisibilityChangeFactor.ToString)
        pXmlElement.SetAttribute("WindControlLoopDelay", WindControlLoopDelay.ToString)
        pXmlElement.SetAttribute("NormalWindChangeDelay", NormalWindChangeDelay.ToString)
        pXmlElement.SetAttribute("MinimumWindChangeDelay", MinimumWindChangeDelay.ToString)
        pXmlElement.SetAttribute("MaximumWindChangeDelay", MaximumWindChangeDelay.ToString)
        pXmlElement.SetAttribute("MaximumGustDelay", MaximumGustDelay.ToString)
        pXmlElement.SetAttribute("MaximumVariableDirectionDelay", MaximumVariableDirectionDelay.ToString)

        ' Load looks each attribute up by name, so the order of these SetAttribute calls does not
        ' matter to it. On an element with no attributes yet, the calls only decide the order in
        ' which attributes appear.
        pXmlElement.SetAttribute("NaturalWindMovement", NaturalWindMovement.ToString)

    End Sub

#End Region

End Class
End Namespace
