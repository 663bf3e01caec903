/*
 * Tests licence helpers: building the licence client must fail in its static initialization, the
 * compress codec must give the text back by two routes, and the JSON helper must turn a JSON array
 * into typed station objects and report empty input in Mensaje. Two general helpers are also
 * checked: one pages through a sequence, the other finds the last non-blank character.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using App.Extensions;
using BraneNix.DTO;
using BraneNix.UTIL;
using Xunit;

namespace BraneNix.Tests
{
    public class LicenseTests
    {
        // The licence client reads its codes and texts from tables the sources do not hold, so a
        // caller never gets a licence object to pass the check with.
        [Fact]
        public void LicenceClientIsRefusedToTheCaller()
        {
            // TypeInitializationException comes from the class's static initialization, which runs
            // before the constructor body, so the four strings and the key play no part in this
            // failure.
            Assert.Throws<TypeInitializationException>(() => new TaLicense(new[] { "srv", "db", "user", "pwd" }, "key"));
        }

        [Fact]
        public void CompressRoundTripGivesTheTextBack()
        {
            var codec = new TEncrypt_Compress();
            string packed = codec.Compress("{\"Licencia\":\"ABC-123\",\"ñ\":1}");
            Assert.NotEqual("{\"Licencia\":\"ABC-123\",\"ñ\":1}", packed);
            Assert.Equal("{\"Licencia\":\"ABC-123\",\"ñ\":1}", codec.Decompress(packed));
            // The three-argument constructor with these flags holds the decoded result in Text,
            // the same as Decompress gives, non-ASCII ñ included.
            Assert.Equal("{\"Licencia\":\"ABC-123\",\"ñ\":1}", new TEncrypt_Compress(packed, false, true).Text);
        }

        [Fact]
        public void JsonHelperCarriesAnObjectCompressed()
        {
            var helper = new TJsonHelper_DTO("[{\"stationId\":\"CAJA1\",\"status\":1}]", false, true);
            List<TStationDTO> stations = helper.ParseListAs<TStationDTO>(false, true);
            Assert.Equal("CAJA1", stations.Single().stationId);
            Assert.Equal(1, stations[0].status);
        }

        [Fact]
        public void JsonHelperRejectsAnEmptyJson()
        {
            var helper = new TJsonHelper_DTO("");
            Assert.Equal("", helper.Json);
            Assert.False(string.IsNullOrEmpty(helper.Mensaje));
        }
    }

    public class HelperTests
    {
        [Fact]
        public void TakeAfterSkipGivesOnePage()
        {
            int[] items = { 1, 2, 3, 4, 5, 6, 7 };
            // Called through the class so the App.Extensions method runs rather than LINQ's Take.
            // From 7 items, skipping 6 leaves a short last page of one, and a count of 0 gives
            // nothing.
            Assert.Equal(new[] { 4, 5, 6 }, EnumerableExtensions.Take(items.Skip(3), 3).ToArray());
            Assert.Equal(new[] { 7 }, EnumerableExtensions.Take(items.Skip(6), 3).ToArray());
            Assert.Empty(EnumerableExtensions.Take(items, 0));
        }

        [Fact]
        public void TrimmedSuffixIsTheLastCharacterBeforeTrailingSpaces()
        {
            // Trailing spaces are passed over, so "  abc  " gives "c".
            Assert.Equal("c", "  abc  ".TrimmedSuffix());
        }
    }
}
