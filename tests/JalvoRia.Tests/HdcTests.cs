using System;
using JalvoRia.ExcelCreator;
using Xunit;

// Hdc over gdi32's stand-in (stubs/gdi32.c): the display DC for an empty printer name,
// a memory DC when the printer cannot be had.
public class HdcTests
{
    [Fact]
    public void DeviceContextIsMadeAndReleased()
    {
        foreach (var printer in new[] { "", "プリンタなし" })
        {
            var hdc = new Hdc(printer);
            Assert.NotEqual(IntPtr.Zero, hdc.HDC);
            hdc.Release();
            Assert.Equal(IntPtr.Zero, hdc.HDC);
        }
    }
}
