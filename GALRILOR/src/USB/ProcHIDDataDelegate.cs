/*
 * Declares an internal callback that takes a single integer index.
 */
namespace GALRILOR.USB
{
	internal unsafe delegate void ProcHIDDataDelegate(int index);
}
