/*
 * Declares an internal unsafe callback that receives a raw byte pointer with no length argument.
 */
namespace GALRILOR.USB
{
	internal unsafe delegate void HIDCallbackDelegate(byte* data);
}
