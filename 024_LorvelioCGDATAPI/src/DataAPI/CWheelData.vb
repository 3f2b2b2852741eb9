' A mutable record of numeric measurements: 31 Double fields and one Integer field, each exposed
' through a read/write property that stores or returns its own backing field unchanged. No
' property computes anything, checks a range, converts units or reads another field, so the values
' stay consistent only if callers keep them so. The properties can be set in any order, and a
' field that is never assigned reads back as zero. The Initial, Change and ForeCast values are
' separate storage, not results derived from the current values.
Namespace DataAPI
''' <summary>
''' ホイールデータクラス
''' </summary>
''' <remarks></remarks>
Public Class CWheelData

  ''' <summary>
  ''' Every Double field starts at 0.0 when the object is created, so reading 0 back cannot be told
  ''' apart from a value that was never assigned.
  ''' </summary>
  Private m_dblXOffset As Double                 ' XOffset値
  Private m_dblZOffset As Double                 ' ZOffset値
  ''' <summary>
  ''' OutSideDiameter and InsideDiameter are never compared, so an inside diameter larger than the
  ''' outside one is stored as given.
  ''' </summary>
  Private m_dblOutSideDiameter As Double         ' OutSideDiameter値 
  ''' <summary>
  ''' This field is independent of m_dblOutSideDiameter. Writing either one leaves the other
  ''' unchanged, so a reset has to assign both.
  ''' </summary>
  Private m_dblOutSideDiameterInitial As Double  ' OutSideDiameterInitial値
  Private m_dblInsideDiameter As Double          ' InsideDiameter値
  ''' <summary>
  ''' The four width fields are independent. Nothing enforces a relation such as the left and right
  ''' widths adding up to the periphery width.
  ''' </summary>
  Private m_dblWidthLeft As Double               ' WidthLeft値
  Private m_dblWidthRight As Double              ' WidthRight値
  Private m_dblWidthPeriphery As Double          ' WidthPeriphery値
  Private m_dblWidthSideFace As Double           ' WidthSideFace値
  Private m_dblLengthSideFace As Double          ' LengthSideFace値
  Private m_dblLengthPeriphery As Double         ' LengthPeriphery値
  ''' <summary>
  ''' Radius, taper and angle values are kept raw, with no degree/radian conversion or
  ''' normalization, so their unit is whatever the caller wrote.
  ''' </summary>
  Private m_dblRadiusLeft As Double              ' RadiusLeft値
  Private m_dblRadiusRight As Double             ' RadiusRight値
  Private m_dblTaperLengthLeft As Double         ' TaperLengthLeft値 
  Private m_dblTaperLengthRight As Double        ' TaperLengthRight値 
  Private m_dblTaperAngleLeft As Double          ' TaperAngleLeft値 
  Private m_dblTaperAngleRight As Double         ' TaperAngleRight値 
  Private m_dblTaperAnglePeriphery As Double     ' TaperAnglePeriphery値 
  Private m_dblSlopeAngleLeft As Double          ' SlopeAngleLeft値
  Private m_dblSlopeAngleRight As Double         ' SlopeAngleRight値
  Private m_dblTiltAngle As Double               ' TiltAngle値
  ''' <summary>
  ''' This is the only Integer field. Every other measurement is a Double.
  ''' </summary>
  Private m_intMaximumOperatingSpeed As Integer
  ''' <summary>
  ''' Five values have an Initial field, but only the outside diameter, left width and right width
  ''' also have Change and ForeCast fields. WidthSideFace and WidthPeriphery have no matching Change
  ''' or ForeCast.
  ''' </summary>
  Private m_dblWidthLeftInitial As Double        ' WidthLeftInitial値 
  Private m_dblWidthRightInitial As Double       ' WidthRightInitial値 
  Private m_dblWidthSideFaceInitial As Double    ' WidthSideFaceInitial値 
  Private m_dblWidthPeripheryInitial As Double   ' WidthPeripheryInitial値 
  ''' <summary>
  ''' The Change fields are stored, not computed. With OutSideDiameterInitial = 100 and
  ''' OutSideDiameter = 98, OutSideDiameterChange stays 0 until a caller assigns -2 or 2, and the
  ''' sign convention is the caller's choice.
  ''' </summary>
  Private m_dblOutSideDiameterChange As Double   ' OutSideDiameterChange値
  Private m_dblWidthLeftChange As Double         ' WidthLeftChange値
  Private m_dblWidthRightChange As Double        ' WidthRightChange値
  ''' <summary>
  ''' The ForeCast fields are likewise never derived from the current, Initial or Change values
  ''' here. They hold only what a caller last assigned.
  ''' </summary>
  Private m_dblOutSideDiameterForeCast As Double ' OutSideDiameterForeCast値 
  Private m_dblWidthLeftForeCast As Double       ' WidthLeftForeCast値 
  Private m_dblWidthRightForeCast As Double      ' WidthRightForeCast値 

  '-----------------------------------------------------------------------------------------------
  '   プロパティ 
  '-----------------------------------------------------------------------------------------------

  ''' <summary>
  ''' XOffset値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property XOffset() As Double
    Set(value As Double)
      ' The setter takes any Double, including negative numbers, NaN and infinity, without
      ' validation. The same holds for every Double property below.
      m_dblXOffset = value
    End Set
    Get
      ' Double is a value type, so the caller gets a copy, and changing that copy does not alter
      ' the stored field.
      Return m_dblXOffset
    End Get
  End Property

  ''' <summary>
  ''' ZOffset値 
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ZOffset() As Double
    Set(value As Double)
      m_dblZOffset = value
    End Set
    Get
      Return m_dblZOffset
    End Get
  End Property

  ''' <summary>
  ''' OutSideDiameter値 
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OutSideDiameter() As Double
    Set(value As Double)
      ' Assigning a new outside diameter does not update OutSideDiameterChange or
      ' OutSideDiameterForeCast. Callers that keep those in step must set them as well.
      m_dblOutSideDiameter = value
    End Set
    Get
      Return m_dblOutSideDiameter
    End Get
  End Property

  ''' <summary>
  ''' リセット数OutSideDiameter値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OutSideDiameterInitial() As Double
    Set(value As Double)
      ' A reset that only assigns this Initial value leaves the current OutSideDiameter as it was.
      m_dblOutSideDiameterInitial = value
    End Set
    Get
      Return m_dblOutSideDiameterInitial
    End Get
  End Property

  ''' <summary>
  ''' InsideDiameter値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property InsideDiameter() As Double
    Set(value As Double)
      m_dblInsideDiameter = value
    End Set
    Get
      Return m_dblInsideDiameter
    End Get
  End Property

  ''' <summary>
  ''' WidthLeft値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthLeft() As Double
    Set(value As Double)
      ' WidthLeft is not tied to WidthLeftInitial, WidthLeftChange or WidthLeftForeCast. Each is
      ' written on its own.
      m_dblWidthLeft = value
    End Set
    Get
      Return m_dblWidthLeft
    End Get
  End Property

  ''' <summary>
  ''' WidthRight値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthRight() As Double
    Set(value As Double)
      m_dblWidthRight = value
    End Set
    Get
      Return m_dblWidthRight
    End Get
  End Property

  ''' <summary>
  ''' WidthPeriphery値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthPeriphery() As Double
    Set(value As Double)
      ' WidthPeriphery and WidthSideFace follow the same pattern but have only an Initial
      ' counterpart, with no Change or ForeCast.
      m_dblWidthPeriphery = value
    End Set
    Get
      Return m_dblWidthPeriphery
    End Get
  End Property

  ''' <summary>
  ''' WidthSideFace値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthSideFace() As Double
    Set(value As Double)
      m_dblWidthSideFace = value
    End Set
    Get
      Return m_dblWidthSideFace
    End Get
  End Property

  ''' <summary>
  ''' LengthSideFace値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LengthSideFace() As Double
    Set(value As Double)
      m_dblLengthSideFace = value
    End Set
    Get
      Return m_dblLengthSideFace
    End Get
  End Property

  ''' <summary>
  ''' LengthPeriphery値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property LengthPeriphery() As Double
    Set(value As Double)
      m_dblLengthPeriphery = value
    End Set
    Get
      Return m_dblLengthPeriphery
    End Get
  End Property

  ''' <summary>
  ''' RadiusLeft値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property RadiusLeft() As Double
    Set(value As Double)
      ' Left and right radius are stored separately. Nothing here makes a symmetric wheel keep
      ' them equal.
      m_dblRadiusLeft = value
    End Set
    Get
      Return m_dblRadiusLeft
    End Get
  End Property

  ''' <summary>
  ''' RadiusRight値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property RadiusRight() As Double
    Set(value As Double)
      m_dblRadiusRight = value
    End Set
    Get
      Return m_dblRadiusRight
    End Get
  End Property

  ''' <summary>
  ''' TaperLengthLeft値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TaperLengthLeft() As Double
    Set(value As Double)
      m_dblTaperLengthLeft = value
    End Set
    Get
      Return m_dblTaperLengthLeft
    End Get
  End Property

  ''' <summary>
  ''' TaperLengthRight値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TaperLengthRight() As Double
    Set(value As Double)
      m_dblTaperLengthRight = value
    End Set
    Get
      Return m_dblTaperLengthRight
    End Get
  End Property

  ''' <summary>
  ''' TaperAngleLeft値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TaperAngleLeft() As Double
    Set(value As Double)
      ' Left, right and periphery taper angles are three unrelated fields. Setting one does not
      ' adjust the others or the taper lengths.
      m_dblTaperAngleLeft = value
    End Set
    Get
      Return m_dblTaperAngleLeft
    End Get
  End Property

  ''' <summary>
  ''' TaperAngleRight値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TaperAngleRight() As Double
    Set(value As Double)
      m_dblTaperAngleRight = value
    End Set
    Get
      Return m_dblTaperAngleRight
    End Get
  End Property

  ''' <summary>
  ''' TaperAnglePeriphery値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TaperAnglePeriphery() As Double
    Set(value As Double)
      m_dblTaperAnglePeriphery = value
    End Set
    Get
      Return m_dblTaperAnglePeriphery
    End Get
  End Property

  ''' <summary>
  ''' SlopeAngleLeft値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property SlopeAngleLeft() As Double
    Set(value As Double)
      ' Slope angles take any Double as well. No range such as 0 to 90 is enforced.
      m_dblSlopeAngleLeft = value
    End Set
    Get
      Return m_dblSlopeAngleLeft
    End Get

  End Property

  ''' <summary>
  ''' SlopeAngleRight値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property SlopeAngleRight() As Double
    Set(value As Double)
      m_dblSlopeAngleRight = value
    End Set
    Get
      Return m_dblSlopeAngleRight
    End Get

  End Property

  ''' <summary>
  ''' TiltAngle値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property TiltAngle() As Double
    Set(value As Double)
      ' TiltAngle is a single value with no left/right pair, unlike the taper and slope angles.
      m_dblTiltAngle = value
    End Set
    Get
      Return m_dblTiltAngle
    End Get
  End Property

  ''' <summary>
  ''' MaximumOperatingSpeed
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property MaximumOperatingSpeed() As Integer
    Set(value As Integer)
      ' If a Double is passed here while Option Strict is off, Visual Basic rounds it to the
      ' nearest integer with halves going to even. For example, 2.5 becomes 2 and 3.5 becomes 4.
      m_intMaximumOperatingSpeed = value
    End Set
    Get
      Return m_intMaximumOperatingSpeed
    End Get
  End Property

  ''' <summary>
  ''' WidthLeftInitial値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthLeftInitial() As Double
    Set(value As Double)
      ' Setting an Initial width records it only. It does not copy the value into WidthLeft or
      ' reset WidthLeftChange.
      m_dblWidthLeftInitial = value
    End Set
    Get
      Return m_dblWidthLeftInitial
    End Get
  End Property

  ''' <summary>
  ''' WidthRightInitial値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthRightInitial() As Double
    Set(value As Double)
      m_dblWidthRightInitial = value
    End Set
    Get
      Return m_dblWidthRightInitial
    End Get
  End Property

  ''' <summary>
  ''' WidthSideFaceInitial値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthSideFaceInitial() As Double
    Set(value As Double)
      ' WidthSideFaceInitial has no Change or ForeCast counterpart, so any comparison with it must
      ' be made outside this class.
      m_dblWidthSideFaceInitial = value
    End Set
    Get
      Return m_dblWidthSideFaceInitial
    End Get
  End Property

  ''' <summary>
  ''' WidthPeripheryInitial値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthPeripheryInitial() As Double
    Set(value As Double)
      m_dblWidthPeripheryInitial = value
    End Set
    Get
      Return m_dblWidthPeripheryInitial
    End Get
  End Property

  ''' <summary>
  ''' OutSideDiameterChange値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OutSideDiameterChange() As Double
    Set(value As Double)
      ' Updating several related properties is not atomic as a group. With no locking, another
      ' thread may read a new OutSideDiameter next to an old OutSideDiameterChange.
      m_dblOutSideDiameterChange = value
    End Set
    Get
      Return m_dblOutSideDiameterChange
    End Get
  End Property

  ''' <summary>
  ''' WidthLeftChange値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthLeftChange() As Double
    Set(value As Double)
      ' The sign of WidthLeftChange is not fixed by this code. A wear of 0.5 may be stored as 0.5
      ' or -0.5, depending on the caller.
      m_dblWidthLeftChange = value
    End Set
    Get
      Return m_dblWidthLeftChange
    End Get
  End Property

  ''' <summary>
  ''' WidthRightChange値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthRightChange() As Double
    Set(value As Double)
      m_dblWidthRightChange = value
    End Set
    Get
      Return m_dblWidthRightChange
    End Get

  End Property

  ''' <summary>
  ''' OutSideDiameterForeCast値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OutSideDiameterForeCast() As Double
    Set(value As Double)
      ' Setting the forecast diameter does not check it against OutSideDiameter or InsideDiameter,
      ' so a forecast below the inside diameter is accepted.
      m_dblOutSideDiameterForeCast = value
    End Set
    Get
      Return m_dblOutSideDiameterForeCast
    End Get
  End Property

  ''' <summary>
  ''' WidthLeftForeCast値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthLeftForeCast() As Double
    Set(value As Double)
      ' WidthLeftForeCast is kept apart from WidthLeftChange. A caller that derives one from the
      ' other must write both.
      m_dblWidthLeftForeCast = value
    End Set
    Get
      Return m_dblWidthLeftForeCast
    End Get
  End Property

  ''' <summary>
  ''' WidthRightForeCast値
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property WidthRightForeCast() As Double
    Set(value As Double)
      ' This is the last of the three ForeCast values. Only the outside diameter and the left and
      ' right widths carry a forecast in this class.
      m_dblWidthRightForeCast = value
    End Set
    Get
      Return m_dblWidthRightForeCast
    End Get
  End Property

End Class
End Namespace
