''' <summary>
''' the different ways in which the MPEG decoder can split the signal into a left and right channel
''' </summary>
''' <remarks>In an MPEG Audio Frame Header, the Mode is represented in two bits, thus:
''' 
''' 00 - Stereo
''' 
''' 01 - Joint stereo
''' 
''' 10 - Dual channel
''' 
''' 11 - Single channel</remarks>
Public Enum ModeTypes
    ''' <summary>
    ''' Values are one higher than the two header bits (00 is Stereo = 1), so that 0 can mean
    ''' Unknown.
    ''' </summary>
    Unknown = 0
    Stereo = 1
    JointStereo = 2
    DualChannel = 3
    Mono = 4
End Enum
