// Stand-in for the USB licence key (a device): no key is ever present, so the program stays in trial.
namespace SirialNumbers
{
    public class clsSirialNumbers
    {
        // 1 means a key of the group is present; this stand-in always answers no key (0).
        public int Sirial_Numbers(string aGroup, ref string aSerialNumber, string aVendor)
        {
            return 0;
        }
    }
}
