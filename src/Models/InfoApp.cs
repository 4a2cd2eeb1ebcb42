/*
 * Mirrors the shape of an iTunes Search API lookup response: a result count plus a list of detail
 * records carrying store metadata such as bundleId, version, release dates, ratings and artwork
 * URLs. The lowercase member names match the keys of that JSON, so a deserializer can map them by
 * name. InfoApp itself declares no members.
 */
using System;
using System.Collections.Generic;

namespace HealthCare.Models
{
    public class InfoApp
    {
    }

    public class InfoApp_iOS
    {
        /// <summary>
        /// resultCount is a string, so callers wanting the count as a number must parse it, e.g.
        /// "1" to 1.
        /// </summary>
        public string resultCount { get; set; }
        /// <summary>
        /// results is null until set, since no initializer is given; each entry describes one
        /// matched app.
        /// </summary>
        public List<InfoApp_iOS_Detail> results { get; set; }
    }

    public class InfoApp_iOS_Detail
    {
        public List<string> advisories { get; set; }
        public bool isGameCenterEnabled { get; set; }
        public List<object> features { get; set; }
        public List<string> supportedDevices { get; set; }
        public List<string> screenshotUrls { get; set; }
        public List<object> ipadScreenshotUrls { get; set; }
        public List<object> appletvScreenshotUrls { get; set; }
        public string artworkUrl60 { get; set; }
        public string artworkUrl512 { get; set; }
        public string artworkUrl100 { get; set; }
        public string artistViewUrl { get; set; }
        public string kind { get; set; }
        public string currency { get; set; }
        /// <summary>
        /// currentVersionReleaseDate and releaseDate are DateTime values, unlike the string dates
        /// in the other models, so the incoming text must parse as a date.
        /// </summary>
        public DateTime currentVersionReleaseDate { get; set; }
        public string releaseNotes { get; set; }
        public string artistId { get; set; }
        public string artistName { get; set; }
        public List<string> genres { get; set; }
        public string price { get; set; }
        public string primaryGenreName { get; set; }
        public string primaryGenreId { get; set; }
        public string description { get; set; }
        /// <summary>
        /// trackId is a long holding the store's numeric app ID, while artistId stays a string.
        /// </summary>
        public long trackId { get; set; }
        public string trackName { get; set; }
        public bool isVppDeviceBasedLicensingEnabled { get; set; }
        public string bundleId { get; set; }
        public DateTime releaseDate { get; set; }
        public List<string> genreIds { get; set; }
        public string averageUserRatingForCurrentVersion { get; set; }
        public string averageUserRating { get; set; }
        public string trackCensoredName { get; set; }
        public List<object> languageCodesISO2A { get; set; }
        public string fileSizeBytes { get; set; }
        public string formattedPrice { get; set; }
        public string contentAdvisoryRating { get; set; }
        public string userRatingCountForCurrentVersion { get; set; }
        public string trackViewUrl { get; set; }
        public string trackContentRating { get; set; }
        public string minimumOsVersion { get; set; }
        public string sellerName { get; set; }
        /// <summary>
        /// version holds the store's current version text; comparing it with an installed version
        /// needs a version-aware parse, since "1.10" sorts before "1.9" as plain text.
        /// </summary>
        public string version { get; set; }
        public string wrapperType { get; set; }
        public string userRatingCount { get; set; }
    }
}
