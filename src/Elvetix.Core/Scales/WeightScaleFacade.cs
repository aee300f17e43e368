/*
 * Maps a configured WeightScaleType to a scale: Nci gives a new NciWeightScale on each call, and
 * any other value gives null, so callers must check the result.
 */
using Elvetix.Core.Configuration.Settings;

namespace Elvetix.Core.Scales
{
    public static class WeightScaleFacade
    {
        /// <summary>
        /// Returns ScaleImplementation.
        /// </summary>
        /// <param name="scaleType"></param>
        /// <returns></returns>
        public static ISerialWeightScale GetWeightScale(WeightScaleType scaleType)
        {
            switch (scaleType)
            {
                case WeightScaleType.Nci: 
                    return new NciWeightScale();
                default: return null;
            }
        }
    }
}
