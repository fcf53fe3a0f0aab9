/*
 * Rotation angles, where each value equals its angle in degrees.
 */
namespace DMATRIXLib
{
    public enum _OrientationAngle
    {
        angle_0,
        angle_90 = 90,
        angle_180 = 180,
        angle_270 = 270
    }
}
