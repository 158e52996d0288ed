// Stand-in for MsdnMag.CryptoRandom (own code, not the published sample): random integers drawn from
// System.Security.Cryptography.RandomNumberGenerator.
using System;
using System.Security.Cryptography;

namespace MsdnMag
{
    public class CryptoRandom
    {
        readonly RandomNumberGenerator rng = RandomNumberGenerator.Create();

        // A uniform integer from minValue up to, not including, maxValue; draws past the last whole span are discarded.
        public int Next(int minValue, int maxValue)
        {
            if (minValue > maxValue) throw new ArgumentOutOfRangeException(nameof(minValue));
            if (minValue == maxValue) return minValue;
            ulong range = (ulong)((long)maxValue - minValue), bound = (1UL << 32) - (1UL << 32) % range;
            var bytes = new byte[4];
            while (true)
            {
                rng.GetBytes(bytes);
                ulong r = BitConverter.ToUInt32(bytes, 0);
                if (r < bound) return (int)(minValue + (long)(r % range));
            }
        }
    }
}
