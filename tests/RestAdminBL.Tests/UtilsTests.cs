/*
 * Checks that Utils Base64-encodes UTF-8 text, decodes it back unchanged, and rejects invalid
 * input.
 */
using System;
using RestAdminBL;
using Xunit;

public class UtilsTests
{
    [Fact]
    public void EncodedPayloadDecodesToTheSameUtf8Text()
    {
        Assert.Equal("YWI=", Utils.GetEncodedMethod("ab"));
        // The "é" takes two UTF-8 bytes, so this round trip checks that multibyte characters
        // survive.
        Assert.Equal("{\"Code\":\"é\"}", Utils.GetDecodedMethod(Utils.GetEncodedMethod("{\"Code\":\"é\"}")));
    }

    [Fact]
    public void DecodingTextThatIsNotBase64Throws()
    {
        Assert.Throws<FormatException>(() => Utils.GetDecodedMethod("not base64!"));
    }
}
