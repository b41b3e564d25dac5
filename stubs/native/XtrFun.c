/* Stand-in for XtrFun.dll, written from this program's calls (XtrFun.vb, Throttle.vb, PBPro.vb,
   frmCars.CarOptions.vb): xtf_Spline evaluates a natural cubic spline through n points at x.
   Returns 0 on success, 1 when n < 2 or the xs do not strictly rise. Outside the knots the
   curve continues as the straight line of its end slope. */
#include <stdlib.h>

int xtf_Spline(const double *xs, const double *ys, int n, double x, double *y)
{
    int i, k;
    double *m, *c, h, t, a, b, s;
    if (n < 2) return 1;
    for (i = 1; i < n; i++) if (xs[i] <= xs[i - 1]) return 1;
    m = calloc(2 * (size_t)n, sizeof(double)); /* m: second derivatives, c: sweep factors */
    if (!m) return 1;
    c = m + n;
    for (i = 1; i < n - 1; i++) {           /* tridiagonal system, M[0] = M[n-1] = 0 */
        double h0 = xs[i] - xs[i - 1], h1 = xs[i + 1] - xs[i];
        double r = 6 * ((ys[i + 1] - ys[i]) / h1 - (ys[i] - ys[i - 1]) / h0);
        double d = 2 * (h0 + h1) - h0 * c[i - 1];
        c[i] = h1 / d;
        m[i] = (r - h0 * m[i - 1]) / d;
    }
    for (i = n - 3; i > 0; i--) m[i] -= c[i] * m[i + 1];
    k = 0;
    while (k < n - 2 && x > xs[k + 1]) k++;
    h = xs[k + 1] - xs[k];
    if (x < xs[0] || x > xs[n - 1]) {        /* straight on from the end slope */
        i = x < xs[0] ? 0 : n - 1;
        s = (ys[k + 1] - ys[k]) / h + (i ? h * (2 * m[k + 1] + m[k]) : -h * (2 * m[k] + m[k + 1])) / 6;
        *y = ys[i] + s * (x - xs[i]);
    } else {
        t = (x - xs[k]) / h; a = 1 - t; b = t;
        *y = a * ys[k] + b * ys[k + 1] + ((a * a * a - a) * m[k] + (b * b * b - b) * m[k + 1]) * h * h / 6;
    }
    free(m);
    return 0;
}
