using System.Runtime.InteropServices;
using PICOCXLib;
using Xunit;

public class DispatchTests
{
    // The control is bound late: a member reached through _DPICOCX must carry the same DispId on PICOCXClass.
    [Fact]
    public void DispatchInterfaceAndClassAgree()
    {
        var members = typeof(_DPICOCX).GetMethods();
        Assert.NotEmpty(members);
        foreach (var member in members)
        {
            var onClass = typeof(PICOCXClass).GetMethod(member.Name);
            Assert.Equal(
                ((DispIdAttribute)member.GetCustomAttributes(typeof(DispIdAttribute), false)[0]).Value,
                ((DispIdAttribute)onClass.GetCustomAttributes(typeof(DispIdAttribute), false)[0]).Value);
        }
        var coClass = (CoClassAttribute)typeof(PICOCX).GetCustomAttributes(typeof(CoClassAttribute), false)[0];
        Assert.Equal(typeof(PICOCXClass), coClass.CoClass);
    }
}
