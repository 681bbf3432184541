namespace quameVik.CoreFoundation
{
  // Defines the <see cref="RequestToken" />
  public class RequestToken
  {
    public string Token;
    public string TokenSecret;
    public string Code;
    public string OpenKey;
    public bool OAuthCallbackConfirmed;
    public string OpenID;

    // Initializes a new instance of the <see cref="RequestToken" /> class.
    public RequestToken()
    {
      // Every string field starts empty rather than null, so readers can compare or concatenate
      // before login fills them in; OAuthCallbackConfirmed is not set and stays false.
      this.Token = string.Empty;
      this.TokenSecret = string.Empty;
      this.Code = string.Empty;
      this.OpenKey = string.Empty;
      this.OpenID = string.Empty;
    }
  }

  // Defines the <see cref="AccessToken" />
  public class AccessToken
  {
    public string NickName;
    public string Name;
    public string UID;
    public string RefreshToken;
    /// <summary>
    /// The expiry is kept as text, so it must be parsed before comparing times.
    /// </summary>
    public string ExpireDate;
    public string Token;
    public string TokenSecret;

    // Initializes a new instance of the <see cref="AccessToken" /> class.
    public AccessToken()
    {
      // All fields start empty rather than null until access is granted.
      this.Token = string.Empty;
      this.TokenSecret = string.Empty;
      this.UID = string.Empty;
      this.RefreshToken = string.Empty;
      this.ExpireDate = string.Empty;
      this.Name = string.Empty;
      this.NickName = string.Empty;
    }
  }
}
