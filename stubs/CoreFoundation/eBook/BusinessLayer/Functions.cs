// Stand-in for the suite framework's general functions (LORVAVEX.MINETRA.CoreFoundation eBook):
// NumeroALetra writes an amount in Spanish words as printed on a receipt,
// e.g. 1,250.50 → "MIL DOSCIENTOS CINCUENTA PESOS 50/100 M.N.".
using System;

namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
{
    public static class Functions
    {
        private static readonly string[] Units = { "", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE", "DIEZ",
            "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE", "VEINTE",
            "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE" };
        private static readonly string[] Tens = { "", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA" };
        private static readonly string[] Hundreds = { "", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS" };

        public static string NumeroALetra(double Numero)
        {
            long cents = (long)Math.Round(Math.Abs(Numero) * 100, MidpointRounding.AwayFromZero);
            long integer = cents / 100;
            string words;
            if (integer == 0) words = "CERO PESOS";
            else if (integer == 1) words = "UN PESO";
            else if (integer % 1000000 == 0) words = Words(integer) + " DE PESOS";
            else words = Words(integer) + " PESOS";
            return string.Format("{0} {1:00}/100 M.N.", words, cents % 100);
        }

        private static string Words(long number)
        {
            if (number >= 1000000)
            {
                long millions = number / 1000000;
                string text = millions == 1 ? "UN MILLON" : Words(millions) + " MILLONES";
                return number % 1000000 == 0 ? text : text + " " + Words(number % 1000000);
            }
            if (number >= 1000)
            {
                long thousands = number / 1000;
                string text = thousands == 1 ? "MIL" : Words(thousands) + " MIL";
                return number % 1000 == 0 ? text : text + " " + Words(number % 1000);
            }
            if (number >= 100)
            {
                if (number == 100) return "CIEN";
                string text = Hundreds[number / 100];
                return number % 100 == 0 ? text : text + " " + Words(number % 100);
            }
            if (number < 30) return Units[number];
            return number % 10 == 0 ? Tens[number / 10] : Tens[number / 10] + " Y " + Units[number % 10];
        }
    }
}
