/*
 * Rotation angles whose numeric values equal the degrees they name.
 */
namespace AZTLib
{
	public enum _OrientationAngle
	{
		angle_0 = 0,
		angle_90 = 90,
		angle_180 = 180,
		angle_270 = 270
	}
}
