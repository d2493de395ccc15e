/*
 * Computes means and sample standard deviations over double arrays, int arrays, ArrayLists of
 * boxed doubles or one column of a 2D array, plus the normal density. The ArrayList deviation
 * calls Average first, while the array deviations gather the sum and sum of squares in one pass.
 */
using System;
using System.Collections;
public class Maths
{
    public static double StandardDeviation(ArrayList num)
    {
        //method overload
        double sum = 0;
        // Items must be boxed doubles; the casts here and in Average throw otherwise.
        double average = Average(num);
        for (int i = 0; i < num.Count; i++)
        {
            sum += Math.Pow(((double)num[i] - average), 2);
        }
        double counter = Convert.ToDouble(num.Count);
        return Math.Sqrt(sum / (counter - 1));
    }
    public static double StandardDeviation(double[] num)
    {

        double term1 = 0, term2 = 0;
        for (int i = 0; i < num.Length; i++)
        {
            term1 += num[i];
            term2 += Math.Pow(num[i], 2);
        }
        // Single-pass form of the n−1 formula: for {1,2,3}, 3·14−6² = 6, and 6/(3·2) gives a
        // deviation of 1.
        double result1 = (num.Length * term2) - (Math.Pow(term1, 2));
        double I = Convert.ToDouble(num.Length);
        return Math.Sqrt(result1 / (I * (I - 1)));

    }
    public static double StandardDeviation(double[,] num, int col)
    {
        double term1 = 0, term2 = 0;   //this is written for 2d array
        // Rows are dimension 0, so this reads column col down every row.
        int len = num.GetLength(0);
        for (int i = 0; i < len; i++)
        {
            term1 += num[i, col];
            term2 += Math.Pow(num[i, col], 2);
        }
        double result1 = (len * term2) - (Math.Pow(term1, 2));
        double I = Convert.ToDouble(len);
        return Math.Sqrt(result1 / (I * (I - 1)));
    }
    public static double Average(double[] num)
    {
        double sum = 0;   //double type for sum
        for (int i = 0; i < num.Length; i++)
            sum += num[i];
        // An empty array gives 0/0, which is NaN.
        double average = sum / (Convert.ToDouble(num.Length));
        return average;
    }
    public static double Average(int[] num)
    {
        double sum = 0;   //double type for sum
        for (int i = 0; i < num.Length; i++)
            sum += num[i];
        double average = sum / (Convert.ToDouble(num.Length));
        return average;
    }
    public static double Average(ArrayList num)
    {
        double sum = 0;   //double type for sum
        for (int i = 0; i < num.Count; i++)
            sum += (double)num[i];
        double average = sum / (Convert.ToDouble(num.Count));
        return average;

    }
    public static double NormalDistribution(double x, double mean, double deviation)
    {
        // Returns the density value, not a cumulative probability.
        return NormalDensity(x, mean, deviation);
    }
    static double NormalDensity(double x, double mean, double deviation)
    {
        // At x = mean the exponent is 0, so the result is 1/(√(2π)·deviation), about
        // 0.399/deviation.
        double expression = Math.Exp(-(Math.Pow((x - mean)
         / deviation, 2) / 2)) / Math.Sqrt(2 * Math.PI) / deviation;
        return expression;
    }
}
