using SharpDX;

namespace ZENLELIX.ZenvoTia.DX11.D;

/// <summary>
/// The viewer's camera: where it stands, the point it looks at and which way is up. The view is
/// right-handed, so a camera on +Z looking at the origin shows +X to the right and +Y up.
/// </summary>
public class Camera
{
    public Vector3 Position;
    public Vector3 LookAt;
    public Vector3 Up = Vector3.UnitY;

    public Camera(Vector3 position, Vector3 lookAt)
    {
        Position = position;
        LookAt = lookAt;
    }

    public Vector3 GetPosition() => Position;

    public Matrix GetViewMatrix() => Matrix.LookAtRH(Position, LookAt, Up);
}
