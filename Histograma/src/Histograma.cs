/*
 * Builds a histogram from a 1-based array of values, in which element 0 is not data. Each
 * constructor sorts a copy of the data and takes the minimum, maximum, mean and sample standard
 * deviation. It then either picks a bin width by the chosen rule or takes a given bin count. The
 * rules in optimize_binning may search bin counts through Shimazaki_ShinomotoOPT or KnuthOPT.
 * CalculateBounds and Histogram then run in that order and fill the public arrays, which are also
 * 1-based. Bins are equal in width on a linear axis, or equal in logarithm on a log axis.
 */
using System;

namespace Histograma
{
    public class Histograma
    {
        public enum NumIntMeth
        {
            Scott = 0,
            Freedman = 1,
            Sturges = 2,
            Shimazaki_Shinomoto = 3,
            Knuth = 4,
            Custom = 5
        }
        public enum ScaleX
        {
            Log = 0,
            Lin = 1
        }

        /// <summary>
        /// Set once in a constructor. Only optimize_binning reads _NumIntMeth, while _ScaleX
        /// decides both the edge spacing and the bin lookup.
        /// </summary>
        NumIntMeth _NumIntMeth;
        ScaleX _ScaleX;

        public int NumInterval;
        /// <summary>
        /// IntervalBounds holds edges at indices 1..NumInterval+1, and bin i runs from
        /// IntervalBounds[i] to IntervalBounds[i+1]. IntervalCenter, Count, Freq and Dens use
        /// indices 1..NumInterval.
        /// </summary>
        public double[] IntervalCenter;
        public double[] IntervalBounds;
        public double[] Freq;
        public double[] Dens;
        public int[] Count;

        /// <summary>
        /// Data is the caller's array itself, while SortedData is a clone of it.
        /// </summary>
        double[] Data;
        int NumData;
        double[] SortedData;
        double MIN;
        double MAX;
        double MEAN;
        double SD;

        public Histograma(double[] aData, NumIntMeth aNumIntMeth, ScaleX aScaleX)
        {
            Data = aData;
            _NumIntMeth = aNumIntMeth;
            _ScaleX = aScaleX;

            SortedData = (double[])aData.Clone();
            // Negative infinity in slot 0 stays at index 0 after sorting, so the values fill
            // indices 1..NumData in order and MIN and MAX can be read from the two ends.
            SortedData[0] = double.NegativeInfinity;
            Array.Sort(SortedData);
            // GetUpperBound(0) is Length - 1, which is the count of values because slot 0 is not
            // data.
            NumData = Data.GetUpperBound(0);
            MIN = SortedData[1];
            MAX = SortedData[NumData];

            double tSummy = 0;
            double tSummyy = 0;
            for (int i = 1; i <= NumData; i++)
            {
                tSummy = tSummy + Data[i];
                tSummyy = tSummyy + System.Math.Pow(Data[i], 2);
            }
            MEAN = tSummy / NumData;
            // Sum of squares minus sum times mean equals the sum of squared deviations, and
            // dividing by NumData - 1 gives the sample standard deviation that Scott's rule uses.
            SD = System.Math.Sqrt((tSummyy - tSummy * MEAN) / (NumData - 1));

            // Order matters: optimize_binning sets NumInterval, CalculateBounds needs it to size
            // the edges, and Histogram needs the edges to turn frequencies into densities.
            optimize_binning();
            CalculateBounds();
            Histogram();
        }
        /// <summary>
        /// Takes the bin count directly and skips optimize_binning; _NumIntMeth gets Scott but is
        /// not read on this path.
        /// </summary>
        public Histograma(double[] aData, int aNumInt, ScaleX aScaleX)
        {
            Data = aData;
            _NumIntMeth = NumIntMeth.Scott;
            _ScaleX = aScaleX;

            SortedData = (double[])aData.Clone();
            SortedData[0] = double.NegativeInfinity;
            Array.Sort(SortedData);
            NumData = Data.GetUpperBound(0);
            MIN = SortedData[1];
            MAX = SortedData[NumData];

            double tSummy = 0;
            double tSummyy = 0;
            for (int i = 1; i <= NumData; i++)
            {
                tSummy = tSummy + Data[i];
                tSummyy = tSummyy + System.Math.Pow(Data[i], 2);
            }
            MEAN = tSummy / NumData;
            SD = System.Math.Sqrt((tSummyy - tSummy * MEAN) / (NumData - 1));

            NumInterval = aNumInt;
            CalculateBounds();
            Histogram();
        }



        void optimize_binning()
        {
            double delta = 0;

            if (_NumIntMeth == NumIntMeth.Freedman)
            {
                // Interquartile range is read from the 1-based sorted copy: with NumData = 8 the
                // quartiles are SortedData[6] and SortedData[2].
                double iq = SortedData[(int)System.Math.Floor(NumData * 0.75)] - SortedData[(int)System.Math.Floor(NumData * 0.25)];
                // Each rule gives a bin width, not a count. For Scott with NumData = 1000,
                // NumData^(-1/3) is 0.1, so the width is 0.349 * SD. Sturges divides the range by
                // 1 + log2(NumData), which is 11 for 1024 values.
                delta = 2 * iq * System.Math.Pow(NumData, (-1.0 / 3.0));
            }
            else if (_NumIntMeth == NumIntMeth.Scott)
                delta = 3.49 * SD * System.Math.Pow(NumData, (-1.0 / 3.0));
            else if (_NumIntMeth == NumIntMeth.Sturges)
                delta = (MAX - MIN) / (1 + System.Math.Log10(NumData) / System.Math.Log10(2));
            else if (_NumIntMeth == NumIntMeth.Knuth)
                delta = KnuthOPT();
            else if (_NumIntMeth == NumIntMeth.Shimazaki_Shinomoto)
            {
                delta = Shimazaki_ShinomotoOPT();
            }
            else
            {
                Microsoft.VisualBasic.Interaction.MsgBox("Method must be Sturges, Scott, Knuth, Shimazaki_Shinomoto or Freedman");
            }

            // Equal values leave no range to split: they make one class.
            NumInterval = MAX > MIN ? (int)System.Math.Floor((MAX - MIN) / delta) : 1;
        }
        void CalculateBounds()
        {
            // Arrays are sized one larger than used so that indices start at 1.
            IntervalBounds = new double[NumInterval + 2];
            IntervalCenter = new double[NumInterval + 1];

            IntervalBounds[1] = MIN;
            double delta;
            if (_ScaleX == ScaleX.Lin)
            {
                // Each edge adds delta to the previous one, so the last edge can differ from MAX
                // by rounding.
                delta = (MAX - MIN) / NumInterval;
                for (int i = 2; i <= NumInterval + 1; i++)
                {
                    IntervalBounds[i] = IntervalBounds[i - 1] + delta;
                    IntervalCenter[i - 1] = (IntervalBounds[i] + IntervalBounds[i - 1]) / 2;
                }
            }
            else if (_ScaleX == ScaleX.Log)
            {
                // Log spacing takes logarithms of MIN and MAX, so it needs every value above zero.
                // With MIN = 1, MAX = 100 and two intervals, the edges are 1, 10 and 100, and the
                // centers are arithmetic midpoints: 5.5 and 55.
                delta = (System.Math.Log(MAX) - System.Math.Log(MIN)) / NumInterval;
                for (int i = 2; i <= NumInterval + 1; i++)
                {
                    IntervalBounds[i] = System.Math.Exp(System.Math.Log(IntervalBounds[i - 1]) + delta);
                    IntervalCenter[i - 1] = (IntervalBounds[i] + IntervalBounds[i - 1]) / 2;
                }
            }
        }
        void Histogram()
        {
            Freq = new double[NumInterval + 1];
            Dens = new double[NumInterval + 1];
            Count = new int[NumInterval + 1];
            
            int j;
            double delta;
            if (_ScaleX == ScaleX.Lin)
            {
                delta = (MAX - MIN) / NumInterval;
                for (int i = 1; i <= NumData; i++)
                {
                    // With MIN = 0, MAX = 10 and five intervals, delta is 2, so the value 3 goes
                    // to bin 2. MAX gives 6, which the clamp moves into bin 5, and the clamp also
                    // absorbs rounding at either end.
                    j = (int)System.Math.Floor(1 + (Data[i] - MIN) / delta);
                    
                    if (j < 1)
                        j = 1;
                    if (j > NumInterval)
                        j = NumInterval;
                    Count[j] = Count[j] + 1;
                }
            }
            else if (_ScaleX == ScaleX.Log)
            {
                delta = (System.Math.Log(MAX) - System.Math.Log(MIN)) / NumInterval;
                for (int i = 1; i <= NumData; i++)
                {
                    // Same lookup done on logarithms, matching the geometric edges from
                    // CalculateBounds.
                    j = (int)System.Math.Floor(1 + (System.Math.Log(Data[i]) - System.Math.Log(MIN)) / delta);
                    
                    if (j < 1)
                        j = 1;
                    if (j > NumInterval)
                        j = NumInterval;

                    Count[j] = Count[j] + 1;
                }
            }
            for (int i = 1; i <= NumInterval; i++)
            {
                // Freq is the share of all values in the bin. Dens divides it by that bin's own
                // width, so the sum of density times width over all bins is one, even when
                // log-axis bins differ in width.
                Freq[i] = (double)Count[i] / NumData;
                Dens[i] = Freq[i] / (IntervalBounds[i + 1] - IntervalBounds[i]);
            }
        }
        /// <summary>
        /// Tries every bin count from 2 up to the larger of NumData and 50, counting values with
        /// the same clamped lookup as Histogram. It keeps the width with the smallest (2 * mean
        /// count - variance of counts) / width^2, where the variance divides by the bin count.
        /// Because of &lt;=, a tie goes to the later, narrower width.
        /// </summary>
        double Shimazaki_ShinomotoOPT()
        {
            double delta = 0;
            double E = double.PositiveInfinity ;
            int j;
            double deltatemp;
            double Ek = 0;
            int[] Nk;
            double Summy;
            double Summyy;

            for (int i = 2; i <= System.Math.Max(NumData, 50); i++)
            {
                deltatemp = (MAX - MIN) / i;
                Nk = new int[i + 1];
                for (int k = 1; k <= NumData; k++)
                {
                    j = (int)System.Math.Floor(1 + (Data[k] - MIN) / deltatemp);
                    if (j < 1) j = 1;
                    if (j > i) j = i;
                    Nk[j] = Nk[j] + 1;
                }

                Summy = 0;
                Summyy = 0;
                for (int k = 1; k <= i; k++)
                    Summy = Summy + Nk[k];
                Summy = Summy / i;

                for (int k = 1; k <= i; k++)
                    Summyy = Summyy + System.Math.Pow((Nk[k] - Summy), 2);
                Summyy = Summyy / i;

                Ek = (2 * Summy - Summyy) / System.Math.Pow(deltatemp, 2);

                if (Ek <= E)
                {
                    delta = deltatemp;
                    E = Ek;
                }
            }
            return delta;
        }
        /// <summary>
        /// Scores each bin count M from 2 up to the larger of NumData and 50 as NumData*ln M +
        /// lnΓ(M/2) - lnΓ(NumData + M/2) - M*lnΓ(1/2) + Σ lnΓ(count + 1/2). It returns the width
        /// with the highest score, and because of &gt;=, ties go to the larger M.
        /// </summary>
        double KnuthOPT()
        {
            double delta = 0;
            double F = double.NegativeInfinity;
            int j;
            double deltatemp;
            double Fk;
            int[] Nk;
            double Summy;
            double Summyy;

            for (int i = 2; i <= System.Math.Max(NumData, 50); i++)
            {
                deltatemp = (MAX - MIN) / i;
                Nk = new int[i + 1];
                for (int k = 1; k <= NumData; k++)
                {
                    j = (int)System.Math.Floor(1 + (Data[k] - MIN) / deltatemp);
                    if (j < 1) j = 1;
                    if (j > i) j = i;
                    Nk[j] = Nk[j] + 1;
                }

                Summyy = 0;
                Summy = NumData * System.Math.Log(i) + gammln(i / 2.0) - gammln(NumData + i / 2.0) - i * gammln(1.0 / 2.0);
                for (int k = 1; k <= i; k++)
                    Summyy += gammln(Nk[k] + 1.0 / 2.0);

                Fk = Summy + Summyy;

                if (Fk >= F)
                {
                    delta = deltatemp;
                    F = Fk;
                }
            }
            return delta;
        }
        /// <summary>
        /// Returns the natural log of the gamma function by a Lanczos-type sum, which lets KnuthOPT
        /// use gamma values far too large for a double.
        /// </summary>
        double gammln(double xx)
        {
            //coefficients for Lanczos approximation
            double[] Coefficients = new double[14] {
                 57.1562356658629235,-59.5979603554754912,
                 14.1360979747417471,-.491913816097620199,.339946499848118887e-4,
                 .465236289270485756e-4,-.983744753048795646e-4,.158088703224912494e-3,
                 -.210264441724104883e-3,.217439618115212643e-3,-.164318106536763890e-3,
                 .844182239838527433e-4,-.261908384015814087e-4,.368991826595316234e-5};

            // Zero or negative arguments raise an exception instead of returning a value.
            if (xx <= 0)
                throw new Exception("bad arg in gammln");

            double xb = xx;
            double xc = xx + 5.2421875;
            xc = (xx + 0.5) * System.Math.Log(xc) - xc;
            double xd = 0.999999999999997092;
            int j = 0;
            // Runs fourteen passes, j = 0 to 13, one for each coefficient. xb grows by one before
            // each division, so the divisors run from xx + 1 to xx + 14.
            do
            {
                xb += 1;
                xd += Coefficients[j] / xb;
                j++;
            } while (j <= 13);
            return xc + System.Math.Log(2.5066282746310005 * xd / xx);
        }

    }
}
